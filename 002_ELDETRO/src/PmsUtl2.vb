''' <summary>
''' Decides when a company database needs link or data maintenance, and runs that maintenance. At
''' startup asCheckIfDatamaintananceIsRequiredOrNot compares a token built from the version, the EXE
''' stamp and file fingerprints against a per-company marker file under local application data, and
''' against completion flags in parameter2. It then relinks tables on the server, warns once on a
''' node, or writes completion flags when it is called with 1 or 5 after maintenance.
''' DataMaintenance and DataMaintenance_Multiutility pause MDIForm1's timers and, on the server,
''' close every connection, back up the .accdb, reopen it and run cleanup before relinking all
''' tables. Several corrections run once per database, each skipped once its flag row, read through
''' GetParameter2DataTable, is present.
''' </summary>
Public Class PmsUtl2
    ''' <summary>
    ''' Hands the repair to PmsUrLinkMaintenance.JK_RepairAndVerifyPmsUrLinks, using the company
    ''' database name and pms.file4. Success returns True and logs nothing. On failure the returned
    ''' text goes into JK_LastCopyDbError and the global log, and appears in a system-modal box only
    ''' when showFailureMessage is True. MaintainNormalDatabaseLinks passes False so that the
    ''' startup check shows JK_LastCopyDbError once itself. DataMaintenance and
    ''' DataMaintenance_Multiutility pass True because nothing after them reports the error.
    ''' </summary>
    Private Function MaintainPmsUrLinks(ByVal operationName As String, Optional ByVal showFailureMessage As Boolean = True) As Boolean

        Dim retMsg As String = String.Empty

        If PmsUrLinkMaintenance.JK_RepairAndVerifyPmsUrLinks(pms.fileName, pms.file4, retMsg) = True Then
            Return True
        End If

        ' JK_LastCopyDbError is set before the optional message box, so callers that suppress the
        ' box can still read and show the failure text afterwards.
        JK_LastCopyDbError = retMsg
        GlobalErrorHandler.LogMessage(retMsg, operationName, "PmsUtl2.vb")

        If showFailureMessage = True Then
            MsgBox(retMsg, MsgBoxStyle.Critical + MsgBoxStyle.SystemModal, "PMSUR Link Maintenance")
        End If

        Return False

    End Function

    ''' <summary>
    ''' Rebuilds every linked table for the company, but only where
    ''' JK_CanRunServerDatabaseMaintenance allows it. A refusal is reported as a failure with its
    ''' reason in JK_LastCopyDbError, and no link is touched. The order is the tax index, the main
    ''' link tables, the PMSUR links, then the Tmp and MFG links. A PMSUR failure returns False
    ''' before the Tmp and MFG links are rebuilt. Any exception is turned into a False result with
    ''' its message stored, so the caller never has to catch anything.
    ''' </summary>
    Private Function MaintainNormalDatabaseLinks(ByVal operationName As String) As Boolean
        If JK_CanRunServerDatabaseMaintenance("Normal Link Maintenance", False) = False Then
            JK_LastCopyDbError = "Normal link maintenance is allowed only on the server database folder."
            GlobalErrorHandler.LogMessage(JK_LastCopyDbError, operationName, "PmsUtl2.vb")
            Return False
        End If

        Try
            Call CreateIndexForTaxAcDetailsTable()
            Call CreateLinkTablejk()
            ' False suppresses MaintainPmsUrLinks' own message box. The startup branch of
            ' asCheckIfDatamaintananceIsRequiredOrNot shows JK_LastCopyDbError instead, so the
            ' user sees the failure exactly once.
            If MaintainPmsUrLinks(operationName, False) = False Then
                Return False
            End If
            Call JK_CreateLinkTableForTmp()
            Call JK_CreateLinkTableForMFG()
            Return True
        Catch ex As Exception
            JK_LastCopyDbError = "Normal link maintenance failed: " & ex.Message
            GlobalErrorHandler.LogMessage(JK_LastCopyDbError, operationName, "PmsUtl2.vb")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Builds the key that names the marker file for the current company. The full path of
    ''' pms.fileName, or WArea when the name is blank, is made absolute and upper-cased, so paths
    ''' that differ only in case or in relative form share one key. It is then hashed with SHA-256.
    ''' Any failure, for example an invalid path, returns "DEFAULT", so all such cases share a
    ''' single marker.
    ''' </summary>
    Private Function GetStartupLinkCheckCompanyKey() As String
        Try
            Dim companyPath As String = If(String.IsNullOrWhiteSpace(pms.fileName), WArea, pms.fileName)
            companyPath = System.IO.Path.GetFullPath(companyPath).ToUpperInvariant()

            Using sha256 As System.Security.Cryptography.SHA256 = System.Security.Cryptography.SHA256.Create()
                Dim bytes() As Byte = System.Text.Encoding.UTF8.GetBytes(companyPath)
                ' BitConverter yields hyphenated pairs such as "A1-B2-…". Removing the hyphens
                ' leaves 64 uppercase hex characters for the 32-byte hash, and the first 20 are
                ' kept so that file names stay short.
                Dim hash As String = BitConverter.ToString(sha256.ComputeHash(bytes)).Replace("-", "")
                Return hash.Substring(0, 20)
            End Using
        Catch
            Return "DEFAULT"
        End Try
    End Function

    ''' <summary>
    ''' The marker lives in a fixed folder under the user's local application data, so each Windows
    ''' user keeps separate markers. CreateDirectory does nothing when the folder already exists. An
    ''' empty return means no marker path, and every reader and writer below treats that as "nothing
    ''' saved".
    ''' </summary>
    Private Function GetDataMaintenanceAlertMarkerPath() As String
        Try
            Dim markerFolder As String = System.IO.Path.Combine( _
                Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), _
                "Brilelio", "PMS", "StartupLinkCheck")
            System.IO.Directory.CreateDirectory(markerFolder)

            ' The name is "link_check_", then the 20-character company key, then ".marker", so
            ' each company database on the machine has its own marker.
            Return System.IO.Path.Combine(markerFolder, "link_check_" & GetStartupLinkCheckCompanyKey() & ".marker")
        Catch
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Fingerprints one file as its upper-cased name, its length in bytes and its last UTC write
    ''' time in ticks, joined by colons. A 2048-byte st_pmsw.accdb gives
    ''' "ST_PMSW.ACCDB:2048:&lt;ticks&gt;". Invariant culture keeps the digits the same under any
    ''' regional setting. A missing file gives "NAME:MISSING" and an access error gives
    ''' "NAME:UNKNOWN", so the token always has a part for every file and never fails.
    ''' </summary>
    Private Function GetStartupFileSignature(ByVal filePath As String) As String
        Try
            If System.IO.File.Exists(filePath) = False Then
                Return System.IO.Path.GetFileName(filePath).ToUpperInvariant() & ":MISSING"
            End If

            Dim fileInfo As New System.IO.FileInfo(filePath)
            Return fileInfo.Name.ToUpperInvariant() & ":" & _
                fileInfo.Length.ToString(System.Globalization.CultureInfo.InvariantCulture) & ":" & _
                fileInfo.LastWriteTimeUtc.Ticks.ToString(System.Globalization.CultureInfo.InvariantCulture)
        Catch
            Return System.IO.Path.GetFileName(filePath).ToUpperInvariant() & ":UNKNOWN"
        End Try
    End Function

    ''' <summary>
    ''' Builds the token that the marker stores: the "SIGNATURE-V2" prefix, the version, the EXE
    ''' stamp and the EXE fingerprint, then fingerprints of six database files in WArea, all joined
    ''' with "|". Any new build, replaced EXE, or database file whose size or write time changed
    ''' gives a different token. asCheckIfDatamaintananceIsRequiredOrNot reads that difference as a
    ''' changed signature. Changing the prefix would make every saved marker mismatch once.
    ''' </summary>
    Private Function GetDataMaintenanceAlertToken(ByVal ver As String, ByVal exeModifiedStamp As String) As String
        Dim signatureParts As New System.Collections.Generic.List(Of String)()
        signatureParts.Add("SIGNATURE-V2")
        signatureParts.Add("VERSION:" & ver)
        signatureParts.Add("EXEDATE:" & exeModifiedStamp)
        signatureParts.Add(GetStartupFileSignature(Application.ExecutablePath))

        ' The order of this list is part of the token. Adding, removing or reordering a name makes
        ' every existing marker mismatch on the next startup.
        Dim sqlFiles() As String = New String() {"st_pmsw.accdb", "st_pmswt.accdb", "st_pmsur.accdb", "st_pmstax.accdb", "st_pmstmp.accdb", "st_pmsm.accdb"}
        For Each sqlFile As String In sqlFiles
            signatureParts.Add(GetStartupFileSignature(System.IO.Path.Combine(WArea, sqlFile)))
        Next

        Return String.Join("|", signatureParts.ToArray())
    End Function

    ''' <summary>
    ''' Returns the trimmed marker text, or an empty string when there is no path, no file, or the
    ''' read fails. Trimming matters because the comparisons below are exact apart from letter case.
    ''' </summary>
    Private Function ReadSavedDataMaintenanceSignature() As String
        Try
            Dim markerPath As String = GetDataMaintenanceAlertMarkerPath()
            If String.IsNullOrWhiteSpace(markerPath) = True OrElse System.IO.File.Exists(markerPath) = False Then
                Return String.Empty
            End If

            Return System.IO.File.ReadAllText(markerPath).Trim()
        Catch
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Compares with an ordinal, case-insensitive test. An empty saved value never matches, because
    ''' every token starts with its fixed prefix.
    ''' </summary>
    Private Function IsCurrentDataMaintenanceAlertAlreadyShown(ByVal alertToken As String) As Boolean
        Return String.Equals(ReadSavedDataMaintenanceSignature(), alertToken.Trim(), StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Overwrites any previous token. A write failure is ignored, so the worst result is that the
    ''' check repeats on the next startup.
    ''' </summary>
    Private Sub SaveCurrentDataMaintenanceAlertShown(ByVal alertToken As String)
        Try
            Dim markerPath As String = GetDataMaintenanceAlertMarkerPath()
            If String.IsNullOrWhiteSpace(markerPath) = True Then
                Exit Sub
            End If

            System.IO.File.WriteAllText(markerPath, alertToken)
        Catch

        End Try
    End Sub

    ''' <summary>
    ''' Deletes the marker when it exists and ignores errors. Both completion branches call Save
    ''' right after this, so the net result there is a marker that holds the current token.
    ''' </summary>
    Private Sub ClearCurrentDataMaintenanceAlertShown()
        Try
            Dim markerPath As String = GetDataMaintenanceAlertMarkerPath()
            If String.IsNullOrWhiteSpace(markerPath) = False AndAlso System.IO.File.Exists(markerPath) = True Then
                System.IO.File.Delete(markerPath)
            End If
        Catch

        End Try
    End Sub

    Private Function GetSafeParameter2FieldName(ByVal baseKey As String, ByVal keyPrefix As String) As String
        ' A Nothing key yields the bare prefix rather than an error.
        If baseKey Is Nothing Then Return keyPrefix

        baseKey = baseKey.Trim().ToUpper()
        baseKey = Replace(baseKey, " ", "")
        baseKey = Replace(baseKey, ".", "")
        baseKey = Replace(baseKey, "/", "")
        baseKey = Replace(baseKey, "-", "")
        baseKey = Replace(baseKey, ":", "")

        If baseKey.StartsWith("PMSVERSIONDATE_") Then
            ' Replace changes every occurrence of the label, not only the leading one. The
            ' underscore is not stripped above, so it survives as the separator after the prefix.
            baseKey = Replace(baseKey, "PMSVERSIONDATE_", keyPrefix)
        ElseIf baseKey.StartsWith("PMSVERSION_") Then
            baseKey = Replace(baseKey, "PMSVERSION_", keyPrefix)
        ElseIf baseKey.StartsWith(keyPrefix) = False Then
            baseKey = keyPrefix & baseKey
        End If

        If baseKey.Length > 20 Then
            baseKey = baseKey.Substring(0, 20)
        End If

        GetSafeParameter2FieldName = baseKey
    End Function

    ''' <summary>
    ''' Decides whether maintenance is due, and records completion. CallingFrom 0 is the startup
    ''' check, 1 is after server maintenance, and 5 is after node maintenance. The parameter is
    ''' ByRef but never assigned. Server flags are kept in fieldvalue1 and node flags in
    ''' FiledValue2, on rows keyed by the version key and the build-specific date key. The marker
    ''' file adds a per-machine check on top of these flags. Because of On Error GoTo with Resume
    ''' Next, a failing statement is skipped and the rest still runs.
    ''' </summary>
    Public Sub asCheckIfDatamaintananceIsRequiredOrNot(ByRef CallingFrom As Short)
        On Error GoTo ErrHandle

        Dim str As String
        Dim ver As String = My.Application.Info.Version.ToString()
        Dim str2 As String = "PMSVERSION_" & ver
        ' The stamp is appended to the date and alert keys and also goes into the token. An empty
        ' stamp leaves both keys without a suffix.
        Dim exeModifiedStamp As String = Sk_Mod_Req_Globalfunction.pmsExeModifiedDate().ToString().Trim()
        Dim alertToken As String = GetDataMaintenanceAlertToken(ver, exeModifiedStamp)
        Dim savedMaintenanceSignature As String = ReadSavedDataMaintenanceSignature()
        ' Fast path for startup only. A marker equal to the current token means nothing changed,
        ' so no database query runs. Calls with 1 or 5 always go on, because they must write
        ' flags.
        If CallingFrom = 0 AndAlso String.Equals(savedMaintenanceSignature, alertToken, StringComparison.OrdinalIgnoreCase) Then
            Exit Sub
        End If

        ' True only at startup, when a marker exists but holds a different token, meaning the
        ' version, the EXE or one of the six database files changed since the last successful
        ' check. An empty marker, as on a first run on this machine, does not count and leaves the
        ' decision to the parameter2 flags.
        Dim previousSignatureChanged As Boolean = (CallingFrom = 0 AndAlso String.IsNullOrWhiteSpace(savedMaintenanceSignature) = False AndAlso String.Equals(savedMaintenanceSignature, alertToken, StringComparison.OrdinalIgnoreCase) = False)

        Dim dataStr As String
        dataStr = "PMSVERSIONDATE_" & ver
        ' The stamp suffix ties the date key to one build, so a rebuilt EXE with an unchanged
        ' version still finds no row and triggers maintenance.
        If exeModifiedStamp <> "" Then
            dataStr = dataStr & "_" & exeModifiedStamp
        End If
        Dim alertStr As String
        alertStr = "PMSVERSIONALERT_" & ver
        If exeModifiedStamp <> "" Then
            alertStr = alertStr & "_" & exeModifiedStamp
        End If
        ' The three raw keys are replaced by their normalized PV_, PVD_ and PVA_ forms, and every
        ' query below uses only the normalized forms.
        Dim trimmed_str As String = GetSafeParameter2FieldName(str2, "PV_") ' Trim if too long
        Dim trimmed_dataStr As String = GetSafeParameter2FieldName(dataStr, "PVD_")
        Dim trimmed_alertStr As String = GetSafeParameter2FieldName(alertStr, "PVA_")
        str2 = trimmed_str
        dataStr = trimmed_dataStr
        alertStr = trimmed_alertStr

        Dim sqlstrpra2 As String
        Dim boolPra2Str As Boolean = False
        'Check  PmsVersion_
        Dim rowAffectedPmsVersion() As DataRow = GetParameter2DataTable("fieldname1='" & str2 & "'", False, 0, False)
        'CHECK PMSVERSIONDATE
        Dim rowAffectedPmsVersionDate() As DataRow = GetParameter2DataTable("fieldname1='" & dataStr & "'", False, 0, False)
        'Check PMSVERSIONALERT
        Dim rowAffectedPmsVersionAlert() As DataRow = GetParameter2DataTable("fieldname1='" & alertStr & "'", False, 0, False)

        ' A missing version row, or a flag other than "1" in this machine's column, marks
        ' maintenance as due. RunFromNode selects fieldvalue1 on the server and FiledValue2 on a
        ' node, so server and node completion are tracked separately on the same row.
        If rowAffectedPmsVersion.Count > 0 Then
            If RunFromNode = False Then
                If rowAffectedPmsVersion(0).Item("fieldvalue1").ToString.Equals("1") = False Then
                    boolPra2Str = True
                End If
            Else
                If rowAffectedPmsVersion(0).Item("FiledValue2").ToString.Equals("1") = False Then
                    boolPra2Str = True
                End If
            End If
        Else
            boolPra2Str = True
        End If

        ' Applies the same test to the build-specific date key. A version row set to "1" alone is
        ' not enough, because the date row for the current stamp must also be set.
        If rowAffectedPmsVersionDate.Count > 0 Then
            If RunFromNode = False Then
                If rowAffectedPmsVersionDate(0).Item("fieldvalue1").ToString.Equals("1") = False Then
                    boolPra2Str = True
                End If
            Else
                If rowAffectedPmsVersionDate(0).Item("FiledValue2").ToString.Equals("1") = False Then
                    boolPra2Str = True
                End If
            End If
        Else
            boolPra2Str = True
        End If

        ' A changed marker forces maintenance even when both flags read "1", for example after a
        ' database file is replaced and its size or write time changes.
        If previousSignatureChanged = True Then
            boolPra2Str = True
        End If

        ' Nothing is due, so the current token is saved and the next startup takes the fast path.
        ' For a Short, CallingFrom = Nothing compares to 0, so this test covers calls with 0, 1
        ' and 5.
        If boolPra2Str = False Then
            If CallingFrom = Nothing OrElse CallingFrom = 1 OrElse CallingFrom = 5 Then
                SaveCurrentDataMaintenanceAlertShown(alertToken)
            End If
            Exit Sub
        End If

        If boolPra2Str = True Then
            ' Startup with work due: a node only warns, while the server repairs its links.
            If CallingFrom = 0 Then
                ' A node cannot relink the server's tables. It warns once per token, logs the
                ' event, marks the alert row in FiledValue2 and saves the marker. That makes later
                ' startups take the fast path until something in the token changes. It exits
                ' whether or not the warning was shown.
                If RunFromNode = True Then
                    'ID 62 - Not getting back from server/popup if node
                    '-------------------------------------------------
                    If IsCurrentDataMaintenanceAlertAlreadyShown(alertToken) = False Then
                        WriteUserlog("MDI LOAD- PMS EXE change detected at node; server link maintenance required.", "1", "", "", "", "", "", "", Nothing, 1, 0)
                        str = "A New PMS Version " & ver & " Or EXE Change Was Detected." & vbCr & "Normal Link Maintenance will run automatically at the SERVER machine."
                        ShowCustomeMsgBoxJK(str, "&Ok", "PMS New Version", "", 1, JK_ModCustomeMsgBox.enmMsgBoxStyle.MsgWarning, 0, Nothing, Nothing, "", True, 3)

                        ' The alert row is updated when the earlier lookup found it and inserted
                        ' otherwise, so this path keeps at most one row per alert key.
                        If rowAffectedPmsVersionAlert.Count > 0 Then
                            sqlstrpra2 = "update parameter2 set FiledValue2='1' where fieldname1='" & alertStr & "'"
                            Call G_Con.Execute(sqlstrpra2)
                        Else
                            sqlstrpra2 = "INSERT INTO PARAMETER2(FIELDNAME1,FiledValue2)VALUES('" & alertStr & "',1)"
                            Call G_Con.Execute(sqlstrpra2)
                        End If
                        SaveCurrentDataMaintenanceAlertShown(alertToken)
                    End If
                    '---------------------------------
                    Exit Sub
                End If

                ' Server path: logs the event, shows progress and runs
                ' MaintainNormalDatabaseLinks. The flags and the marker are written only after a
                ' successful repair, so a failed repair leaves everything unset and the check runs
                ' again on the next startup.
                WriteUserlog("MDI LOAD- PMS EXE change detected; normal link maintenance started.", "1", "", "", "", "", "", "", Nothing, 1, 0)
                JK_ShowProgressbar("Link Maintenance", "Preparing...", Nothing, 0, 0, "Checking company database links...", False)
                JK_ReSetProgressbar("Link Maintenance", "Performing...", 0, 0, "Repairing incorrect linked-table targets.", -1)
                WriteLogjk("0- Start normal link maintenance for PMS EXE/version mismatch", True, "MaintainNormalDatabaseLinks")

                ' MaintainNormalDatabaseLinks returns False instead of throwing, so the failure
                ' branch below always gets a chance to show its message.
                Dim maintenanceCompleted As Boolean = MaintainNormalDatabaseLinks("PMS EXE Version Link Maintenance")
                If maintenanceCompleted = True Then
                    JK_ReSetProgressbar("Link Maintenance", "Completed...", 0, 0, "All normal database links were checked.", -1)
                    JK_CloseProgressbar()
                    ' The recursive call with 1 re-reads the flags. previousSignatureChanged is
                    ' always False for 1, so unset flags lead to the last branch, which writes
                    ' them and saves the marker. Flags already at "1", where only the marker had
                    ' changed, leave nothing due, so the call just saves the new token.
                    asCheckIfDatamaintananceIsRequiredOrNot(1)
                Else
                    JK_CloseProgressbar()
                    str = JK_LastCopyDbError
                    ' Falls back to a fixed text when the repair left no message behind, so the
                    ' box never appears empty.
                    If String.IsNullOrWhiteSpace(str) = True Then str = "Normal link maintenance could not be completed."
                    MsgBox(str, MsgBoxStyle.Critical + MsgBoxStyle.SystemModal, "PMS Link Maintenance")
                End If

            ElseIf CallingFrom = 5 Then

                ' Node completion, reached from maintenance when RunFromNode is True. It runs the
                ' discount separation, then sets FiledValue2 to '1' on the version and date rows
                ' and leaves fieldvalue1 alone, so the server's own completion is still tracked
                ' separately. Finally it removes the alert row and stores the token.
                Call setMultiDiscountToDiscount()
                'Check  PmsVersion_
                If rowAffectedPmsVersion.Count > 0 Then
                    ' Whether to update or insert depends on the lookups made at the start of this
                    ' call, so a row added in between would get a second insert.
                    sqlstrpra2 = "update parameter2 set FiledValue2='1' where fieldname1='" & str2 & "'"
                    Call G_Con.Execute(sqlstrpra2)
                Else
                    sqlstrpra2 = "INSERT INTO PARAMETER2(FIELDNAME1,FiledValue2)VALUES('" & str2 & "',1)"
                    Call G_Con.Execute(sqlstrpra2)
                End If


                If rowAffectedPmsVersionDate.Count > 0 Then
                    sqlstrpra2 = "update parameter2 set FiledValue2='1' where fieldname1='" & dataStr & "'"
                    Call G_Con.Execute(sqlstrpra2)
                Else
                    sqlstrpra2 = "INSERT INTO PARAMETER2(FIELDNAME1,FiledValue2)VALUES('" & dataStr & "',1)"
                    Call G_Con.Execute(sqlstrpra2)
                End If

                'Delete the PmsVersionAlert
                sqlstrpra2 = "Delete from parameter2 where fieldname1='" & alertStr & "'"
                ' Removing the alert row lets the node warning appear again the next time the
                ' version, stamp or files change.
                Call G_Con.Execute(sqlstrpra2)
                ' Clear followed by Save leaves the marker holding exactly the current token.
                ClearCurrentDataMaintenanceAlertShown()
                SaveCurrentDataMaintenanceAlertShown(alertToken)
            Else
                'Here server check based on callingFrom =1
                Call setMultiDiscountToDiscount()
                ' Server completion, taken for CallingFrom 1 and for any value other than 0 and 5.
                ' Deleting and then inserting replaces the version and date rows with rows that
                ' carry only FIELDVALUE1 = 1. A FiledValue2 value a node had set on those rows is
                ' therefore not kept, and each node is reported due again on its next check.
                WriteUserlog("MDI Load- Runned Separation Of BatchToPrint In Discount1,2,3 ....", "1", "", "", "", "", "", "", Nothing, 1, 0)
                'Check  PmsVersion_
                sqlstrpra2 = "Delete from parameter2 where fieldname1='" & str2 & "'"
                Call G_Con.Execute(sqlstrpra2)
                sqlstrpra2 = "INSERT INTO PARAMETER2(FIELDNAME1,FIELDVALUE1)VALUES('" & str2 & "',1)"
                Call G_Con.Execute(sqlstrpra2)
                'CHECK PMSVERSIONDATE
                sqlstrpra2 = "Delete from parameter2 where fieldname1='" & dataStr & "'"
                Call G_Con.Execute(sqlstrpra2)
                sqlstrpra2 = "INSERT INTO PARAMETER2(FIELDNAME1,FIELDVALUE1)VALUES('" & dataStr & "',1)"
                Call G_Con.Execute(sqlstrpra2)
                'Delete the PmsVersionAlert
                sqlstrpra2 = "Delete from parameter2 where fieldname1='" & alertStr & "'"
                Call G_Con.Execute(sqlstrpra2)
                ClearCurrentDataMaintenanceAlertShown()
                SaveCurrentDataMaintenanceAlertShown(alertToken)
            End If
        End If
        ' Keeps normal flow from falling into the error label.
        Exit Sub
ErrHandle:
        ' Resume Next continues with the statement after the one that failed, so a failing query
        ' or file step is skipped and the remaining steps still run.
        Resume Next
    End Sub

    ''' <summary>
    ''' Runs a full data maintenance from FrmMultiUtility without a confirmation prompt. It saves
    ''' and disables MDIForm1's timers and Picture1, and shows the wait panel. On the server it
    ''' closes every connection, backs up the database, fixes net rates, reopens, cleans tables and
    ''' records completion with asCheckIfDatamaintananceIsRequiredOrNot(1). A node only records
    ''' completion with 5. Both then relink all tables and run the one-time corrections. Finally it
    ''' restores the timers and calls MDIForm1's mnuutlchacomp_Click handler.
    ''' </summary>
    Public Function DataMaintenance_Multiutility()
        On Error GoTo ErrHandle
        WriteLogjk("1- Enter In DataMaintenance Operation", False, "DataMaintenance_Multiutility")
        WriteLogjk("2- Start MDIForm1 Work", False, "DataMaintenance_Multiutility")
        Dim msgResult As MsgBoxResult
        Dim rowAffected As Integer
        Dim fieldStr As String, tmpFile As String, BackupFile As String, backupName As String
        Dim I As Integer
        Dim MsgRet As MsgBoxResult
        Dim isTimer1Enabled, isTimer2Enabled, isTimer3Enabled, isTimer4Enabled, isTimer5Enabled, isTimer6Enabled, isTimer7Enabled, isTimerSaverEnabled As Boolean
        ' These states are captured first so that asSetTimerSetting can put each timer and
        ' Picture1 back exactly as it was. Turning them off stops their handlers from running
        ' while the connections are closed and the file is copied.
        Dim isPicture1Visible As Boolean = pms.MDIForm1.Picture1.Visible
        isTimer1Enabled = pms.MDIForm1.Timer1.Enabled
        isTimer2Enabled = pms.MDIForm1.Timer2.Enabled
        isTimer3Enabled = pms.MDIForm1.Timer3.Enabled
        isTimer4Enabled = pms.MDIForm1.Timer4.Enabled
        isTimer5Enabled = pms.MDIForm1.Timer5.Enabled
        isTimer6Enabled = pms.MDIForm1.Timer6.Enabled
        isTimer7Enabled = pms.MDIForm1.Timer7.Enabled
        isTimerSaverEnabled = pms.MDIForm1.TimerSaver.Enabled
        pms.MDIForm1.Picture1.Visible = False
        pms.MDIForm1.Timer1.Enabled = False
        pms.MDIForm1.Timer2.Enabled = False
        pms.MDIForm1.Timer3.Enabled = False
        pms.MDIForm1.Timer4.Enabled = False
        pms.MDIForm1.Timer5.Enabled = False
        pms.MDIForm1.Timer6.Enabled = False
        pms.MDIForm1.Timer7.Enabled = False
        pms.MDIForm1.TimerSaver.Enabled = False

        WriteLogjk("3- End MDIForm1 Work", False, "DataMaintenance_Multiutility")
        WriteLogjk("4- Start pmsDeleteErrorTextFile Work", False, "DataMaintenance_Multiutility")
        WriteLogjk("5- End pmsDeleteErrorTextFile Work", False, "DataMaintenance_Multiutility")
        FrmMultiUtility.lblMessage.Text = " Start DataMaintenance. It May Take Few Seconds..."
        ' DoEvents lets the label text and the wait panel paint before the long synchronous work
        ' below.
        FrmMultiUtility.asLoadPNlWait()
        System.Windows.Forms.Application.DoEvents()
        ' MsgRet is set to Yes without asking, so this path goes straight on to maintenance.
        MsgRet = MsgBoxResult.Yes
        Select Case MsgRet
            Case MsgBoxResult.No
                Call asSetTimerSetting(isTimer1Enabled, isTimer2Enabled, isTimer3Enabled, isTimer4Enabled, isTimer5Enabled, isTimer6Enabled, isTimer7Enabled, isTimerSaverEnabled, isPicture1Visible)
                FrmMultiUtility.lblMessage.Text = ""
                Exit Function
        End Select

        ' Only the server closes the database, copies it and cleans tables. A node skips to
        ' recording its completion flag.
        If RunFromNode = False Then
            Dim var As String
            Dim BS As Integer
            WriteLogjk("6- Start Connection Closing", False, "DataMaintenance_Multiutility")
            ' Each connection and workspace on the company database is closed before the file copy
            ' below, and pms.Dbopen reopens them afterwards. The Nothing checks let this run even
            ' when a connection was never created.
            If Not (pms.Db Is Nothing) Then
                pms.Db.Close()
            End If
            If Not (pms.G_Con Is Nothing) Then
                pms.G_Con.Close()
            End If
            If Not (G_con1 Is Nothing) Then
                G_con1.Close()
            End If
            If Not (pms.G_Con2 Is Nothing) Then
                pms.G_Con2.Close()
            End If
            DAODBEngine_definst.Workspaces(0).Close()
            pms.AccessApplication_definst.Workspaces(0).Close()
            pmsessgb.DisposeOleCon()
            pms.G_Con5_TaxDB.Close()
            WriteLogjk("7- End Connection Closing", False, "DataMaintenance_Multiutility")
            WriteLogjk("8- Start Backup", False, "DataMaintenance_Multiutility")
            BS = Len(pms.fileName)
            For I = BS To 1 Step -1
                If (Mid(pms.fileName, I, 1)) = "\" Then
                    Exit For
                End If
            Next
            ' Mid starts four characters after the backslash, so the first three characters of the
            ' file name are dropped. For "C:\DATA\ST_PMSW", the backslash at 8 gives Mid from 12,
            ' which is "PMSW".
            backupName = Mid(pms.fileName, I + 4)
            ' The backup goes into WArea, named "b", then the name part, then "a", then the
            ' current day, month, hour, minute and second with no padding, then ".accdb".
            BackupFile = WArea & "\b" & LTrim(Str(backupName)) & "a" & LTrim(RTrim(Str(DateAndTime.Day(Now)))) & LTrim(RTrim(Str(Month(Now)))) & LTrim(RTrim(Str(Hour(Now)))) & LTrim(RTrim(Str(Minute(Now)))) & LTrim(RTrim(Str(Second(Now)))) & ".accdb"
            Dim fso As New IWshRuntimeLibrary.FileSystemObject
            If IsNothing(fso) = True Then
                System.IO.File.Copy(pms.fileName & ".accdb", BackupFile, True)
            Else
                fso.CopyFile(pms.fileName & ".accdb", BackupFile)
                fso = Nothing
            End If
            WriteLogjk("9- End Backup", False, "DataMaintenance_Multiutility")
            WriteLogjk("10- Start Connection Opening", False, "DataMaintenance_Multiutility")

            'Fix  wrong net rate for F5 Discount... 
            UpdateNetRateForWrongCtrlF5Discount()

            ' The database is reopened and the main tables loaded before any cleanup call, because
            ' those calls work through G_Con, ADOStrcnn and Mytable328.
            pms.Dbopen()
            pms.LoadMainjk()
            WriteLogjk("11- End Connection Opening", False, "DataMaintenance_Multiutility")
            WriteLogjk("12- Start Data Manipulation", False, "DataMaintenance_Multiutility")
            ' Cleanup sequence: refresh, tax index, then removal of duplicate rows, null keys and
            ' blank product names from the listed tables.
            Call Sk_RefreshXXX(pms.G_Con, 1)
            Call CreateIndexForTaxAcDetailsTable()
            Call Sk_DelAllDuplicates("PCopyMaster")
            Call Sk_DelAllDuplicates("OperatorGroupRight")
            Call Sk_DelAllDuplicates("OperatorRight")
            Call Sk_DelAllDuplicates("InvalidChar")
            Call Sk_DelNullPrimery("product")
            Call Sk_DelNullPrimery("Party")
            Call Sk_DelNullField("Product", "Pname")
            Call Sk_DeleteProdSelectionTbl(ADOStrcnn)

            var = "SALE"
            tmpFile = "SALE"
            fieldStr = "InvNo"
            rowAffected = Mytable328.Fields("billseriessize").Value - 1

            asDeleteDataFromTempTable()
            'Call space correction/
            Call Sk_SpcCharVerification("Pname", "'", G_Con, "Product", "", 1) 'prodgroup
            Call Sk_SpcCharVerification("groupname", "'", G_Con, "Product", "", 1)
            Call Sk_SpcCharVerification("groupname", "'", G_Con, "group", "", 1)
            Call Sk_SpcCharVerification("Pname", "'", G_Con, "Party", "", 1) 'partygroup
            '---
            Call as_breakInvoiceINSeriesAndCSNO(enmTableTypeForInvoiceBreaking.BreakInvoice_SALE, "", #1/1/1001#, #1/1/1001#, "")
            ' The same call runs once for each document type, each time with empty strings and the
            ' #1/1/1001# date in both date arguments.
            Call as_breakInvoiceINSeriesAndCSNO(enmTableTypeForInvoiceBreaking.BreakInvoice_CREDIT, "", #1/1/1001#, #1/1/1001#, "")
            Call as_breakInvoiceINSeriesAndCSNO(enmTableTypeForInvoiceBreaking.BreakInvoice_DEBIT, "", #1/1/1001#, #1/1/1001#, "")
            Call as_breakInvoiceINSeriesAndCSNO(enmTableTypeForInvoiceBreaking.BreakInvoice_QUOTATION, "", #1/1/1001#, #1/1/1001#, "")
            Call as_breakInvoiceINSeriesAndCSNO(enmTableTypeForInvoiceBreaking.BreakInvoice_TRANSFEROUT, "", #1/1/1001#, #1/1/1001#, "")
            Call as_breakInvoiceINSeriesAndCSNO(enmTableTypeForInvoiceBreaking.BreakInvoice_MONEY_RECIEPT, "", #1/1/1001#, #1/1/1001#, "")
            Call as_breakInvoiceINSeriesAndCSNO(enmTableTypeForInvoiceBreaking.BreakInvoice_VOUCHER, "", #1/1/1001#, #1/1/1001#, "")
            Call as_breakInvoiceINSeriesAndCSNO(enmTableTypeForInvoiceBreaking.BreakInvoice_JOURNAL, "", #1/1/1001#, #1/1/1001#, "")
            Call as_breakInvoiceINSeriesAndCSNO(enmTableTypeForInvoiceBreaking.BreakInvoice_SAMPLE, "", #1/1/1001#, #1/1/1001#, "")
            '-----19/04/2015

            Call asPrepairInvMaxNoTable("SALE")
            ' Prepares the invoice maximum-number table for the SALE and TOUT series.
            Call asPrepairInvMaxNoTable("TOUT")
            WriteLogjk("13- End Data Manipulation", False, "DataMaintenance_Multiutility")
            WriteLogjk("14- Start Pra2 Updation", False, "DataMaintenance_Multiutility")
            ' Runs after all cleanup, so the server's fieldvalue1 flags and the marker are written
            ' only once the data work has been attempted.
            Call asCheckIfDatamaintananceIsRequiredOrNot(1)
            WriteLogjk("15- End Pra2 Updation", False, "DataMaintenance_Multiutility")
        Else
            WriteLogjk("z- Start Pra2 Updation > RunFromNode=true", False, "DataMaintenance_Multiutility")
            ' On a node this records completion in FiledValue2 before relinking, as the inline
            ' note asks.
            Call asCheckIfDatamaintananceIsRequiredOrNot(5) 'Do This 1st!!
            WriteLogjk("z- End Pra2 Updation > RunFromNode=true", False, "DataMaintenance_Multiutility")
        End If

        WriteLogjk("16- Start CreateLinkTable", False, "DataMaintenance_Multiutility")
        ' Relinking runs on the server and on nodes. A PMSUR failure shows its message, because
        ' True is passed, and returns False, so every later step is skipped.
        Call CreateLinkTablejk()
        If MaintainPmsUrLinks("DataMaintenance_Multiutility", True) = False Then
            Return False
        End If
        Call JK_CreateLinkTableForTmp()
        Call JK_CreateLinkTableForMFG()
        WriteLogjk("17- End CreateLinkTable", False, "DataMaintenance_Multiutility")
        ' invtaxdetail is emptied on every maintenance run, on the server and on nodes.
        Call pms.G_Con.Execute("Delete  * from invtaxdetail")
        Call UpdateAccountExtraInformation(False)

        '20.11.2014 For Shifting Product.Scheduleref to ScheduleH

        '20.05.2015

        Call ShiftScheduleHInToProductMaster()
        '05/01/2016
        Call PutSalesReturnDetailF5NetRate()

        Dim sqlys As String
        Dim rec As New ADODB.Recordset

        ' One-time step keyed by SBG_LASTYEAR with FIELDVALUE1 = 1. While that row is missing,
        ' pmsUpdateFields runs once and the row is inserted, so later runs skip this block.
        sqlys = "select * from parameter2 where ucase(fieldname1)='SBG_LASTYEAR' AND FIELDVALUE1=1"
        rec.Open(sqlys, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
        ' The static cursor gives a true RecordCount, so zero reliably means the flag row is
        ' absent.
        If rec.RecordCount = 0 Then
            Dim closingTool As New pmsClosing.clsClosingMain
            Dim ret As New ArrayList
            Dim DBType As String = "accdb"
            ' The database type passed on is "mdb" when no .accdb file with this name exists.
            If Not System.IO.File.Exists(pms.fileName & ".accdb") Then
                DBType = "mdb"
            End If
            ret = closingTool.pmsUpdateFields(pms.fileName, WArea, DBType, False)
            sqlys = "INSERT INTO PARAMETER2 (FIELDNAME1, FIELDVALUE1)VALUES('SBG_LASTYEAR',1)"
            Call pms.G_Con.Execute(sqlys)
        End If
        rec.Close()

        ' Reads sectorid from the first company row. Only sector 5 runs the unit-plan update and
        ' the variety check.
        Using da As New System.Data.OleDb.OleDbDataAdapter("Select sectorid from [company]", pms.ADOStrcnn)
            Dim dt As New DataTable
            da.Fill(dt)
            If dt.Rows(0)("sectorid") = 5 Then
                Dim boolv As Integer = 0
                ' boolv records that this method opened G_OleCon itself, so it closes the
                ' connection only in that case. A connection the rest of the program already had
                ' open stays open.
                If pms.G_OleCon.State = ConnectionState.Closed Then
                    pms.G_OleCon = New OleDb.OleDbConnection
                    pms.G_OleCon.ConnectionString = pms.ADOStrcnn
                    pms.G_OleCon.Open()
                    boolv = 1
                End If
                Dim oleCon As New OleDb.OleDbConnection
                ' The second connection uses ADOStrcnn4.
                ' UpdateUnitPlanForRetailForExistingUnitPlan receives it together with G_OleCon,
                ' and it is closed right after.
                oleCon.ConnectionString = pms.ADOStrcnn4
                oleCon.Open()
                pmsRetailCommonCode.UpdateUnitPlanForRetailForExistingUnitPlan(oleCon, pms.G_OleCon)
                oleCon.Close()
                If boolv = 1 Then
                    pms.G_OleCon.Close()
                End If
                pmsRetailCommonCode.asVerifyVarietyForPMSR(1, False)
            End If
            dt.Dispose()
        End Using

        ' The date correction guards itself with a flag and returns at once after its first run.
        CorrectWrongEnteredDate()
        WriteLogjk("18- Start WriteUserlog", False, "DataMaintenance_Multiutility")
        WriteUserlog("Data Maintanance Attempted.", "1", "", "", "", "", "", "", Nothing, 1, 0)
        WriteLogjk("19- End WriteUserlog", False, "DataMaintenance_Multiutility")

        ' The wait panel is hidden and DoEvents repaints before the timers are restored.
        FrmMultiUtility.lblMessage.Text = "Data Maintenance Completed successfull It is required to restart PMS "
        FrmMultiUtility.pnlWait.Visible = False
        System.Windows.Forms.Application.DoEvents()
        Call asSetTimerSetting(isTimer1Enabled, isTimer2Enabled, isTimer3Enabled, isTimer4Enabled, isTimer5Enabled, isTimer6Enabled, isTimer7Enabled, isTimerSaverEnabled, isPicture1Visible)
        WriteLogjk("20- Start Restart", False, "DataMaintenance_Multiutility")

        ' Calls MDIForm1's mnuutlchacomp_Click handler directly, with empty sender and event
        ' arguments, once maintenance is finished.
        Call pms.MDIForm1.mnuutlchacomp_Click(eventSender:=VariantType.Empty, eventArgs:=EventArgs.Empty)
        msgResult = Nothing
        rowAffected = 0
        fieldStr = vbNullString
        tmpFile = vbNullString
        BackupFile = vbNullString
        backupName = vbNullString
        I = 0
        MsgRet = Nothing
        isTimer1Enabled = False
        isTimer2Enabled = False
        isTimer3Enabled = False
        isTimer4Enabled = False
        isTimer5Enabled = False
        isTimer6Enabled = False
        isTimer7Enabled = False
        isTimerSaverEnabled = False
        Exit Function
ErrHandle:
        Resume Next
    End Function

    ''' <summary>
    ''' Interactive version of data maintenance. It asks for confirmation with No as the default,
    ''' then shows a second notice. It runs the same server and node steps as
    ''' DataMaintenance_Multiutility, without the Nothing checks or logging. After relinking it also
    ''' deletes error text files and offers DLL and tax verification. For sector 5 it only runs the
    ''' variety check. Because of On Error Resume Next, any failing statement is skipped and the
    ''' next one runs.
    ''' </summary>
    Public Function DataMaintenance()
        On Error Resume Next
        Dim msgStr As String
        Dim ans As MsgBoxResult
        Dim rowAffected
        Dim fieldStr As String, tmpFile As String, BackupFile As String, backupName As String
        Dim I As Integer
        Dim msgResult As MsgBoxResult
        Dim isTimer1Enabled, isTimer2Enabled, isTimer3Enabled, isTimer4Enabled, isTimer5Enabled, isTimer6Enabled, isTimer7Enabled, isTimerSaverEnabled As Boolean
        Dim isPicture1Visible As Boolean = pms.MDIForm1.Picture1.Visible
        isTimer1Enabled = pms.MDIForm1.Timer1.Enabled
        isTimer2Enabled = pms.MDIForm1.Timer2.Enabled
        isTimer3Enabled = pms.MDIForm1.Timer3.Enabled
        isTimer4Enabled = pms.MDIForm1.Timer4.Enabled
        isTimer5Enabled = pms.MDIForm1.Timer5.Enabled
        isTimer6Enabled = pms.MDIForm1.Timer6.Enabled
        isTimer7Enabled = pms.MDIForm1.Timer7.Enabled
        isTimerSaverEnabled = pms.MDIForm1.TimerSaver.Enabled
        pms.MDIForm1.Picture1.Visible = False
        pms.MDIForm1.Timer1.Enabled = False
        pms.MDIForm1.Timer2.Enabled = False
        pms.MDIForm1.Timer3.Enabled = False
        pms.MDIForm1.Timer4.Enabled = False
        pms.MDIForm1.Timer5.Enabled = False
        pms.MDIForm1.Timer6.Enabled = False
        pms.MDIForm1.Timer7.Enabled = False
        pms.MDIForm1.TimerSaver.Enabled = False
        ' vbDefaultButton2 makes No the default, so pressing Enter cancels. Cancelling restores
        ' the timers before leaving.
        msgResult = MsgBox("!!! Start Data Maintenance !!!", vbYesNo + vbCritical + vbQuestion + vbDefaultButton2, Nothing)
        Select Case msgResult
            Case MsgBoxResult.No
                Call asSetTimerSetting(isTimer1Enabled, isTimer2Enabled, isTimer3Enabled, isTimer4Enabled, isTimer5Enabled, isTimer6Enabled, isTimer7Enabled, isTimerSaverEnabled, isPicture1Visible)
                Exit Function
        End Select

        MsgBox("!!!!! Press Enter To Start Data Maintenance !!!!!")

        If RunFromNode = False Then
            Dim var As String
            Dim BS As Integer
            ' These closes are not guarded. Under On Error Resume Next, a Nothing connection only
            ' skips its own line.
            pms.Db.Close()
            pms.G_Con.Close()
            G_con1.Close()
            pms.G_Con2.Close()
            DAODBEngine_definst.Workspaces(0).Close()
            pms.AccessApplication_definst.Workspaces(0).Close()
            pmsessgb.DisposeOleCon()
            pms.G_Con5_TaxDB.Close()
            BS = Len(pms.fileName)
            For I = BS To 1 Step -1
                If (Mid(pms.fileName, I, 1)) = "\" Then
                    Exit For
                End If
            Next
            backupName = Mid(pms.fileName, I + 4)
            BackupFile = WArea & "\b" & LTrim(Str(backupName)) & "a" & LTrim(RTrim(Str(DateAndTime.Day(Now)))) & LTrim(RTrim(Str(Month(Now)))) & LTrim(RTrim(Str(Hour(Now)))) & LTrim(RTrim(Str(Minute(Now)))) & LTrim(RTrim(Str(Second(Now)))) & ".accdb"
            Dim fso As New IWshRuntimeLibrary.FileSystemObject
            ' The backup is made through FileSystemObject only, into the same WArea name pattern
            ' as in DataMaintenance_Multiutility.
            fso.CopyFile(pms.fileName & ".accdb", BackupFile)
            fso = Nothing

            'Fix  wrong net rate for F5 Discount... 
            UpdateNetRateForWrongCtrlF5Discount()

            pms.Dbopen()
            pms.LoadMainjk()
            Call Sk_RefreshXXX(pms.G_Con, 1)
            Call CreateIndexForTaxAcDetailsTable()
            Call Sk_DelAllDuplicates("PCopyMaster")
            Call Sk_DelAllDuplicates("OperatorGroupRight")
            Call Sk_DelAllDuplicates("OperatorRight")
            Call Sk_DelAllDuplicates("InvalidChar")
            Call Sk_DelNullPrimery("product")
            Call Sk_DelNullPrimery("Party")
            Call Sk_DelNullField("Product", "Pname")
            Call Sk_DeleteProdSelectionTbl(ADOStrcnn)

            var = "SALE"
            tmpFile = "SALE"
            fieldStr = "InvNo"
            rowAffected = Mytable328.Fields("billseriessize").Value - 1

            asDeleteDataFromTempTable()
            'Call space correction/
            Call Sk_SpcCharVerification("Pname", "'", G_Con, "Product", "", 1) 'prodgroup
            Call Sk_SpcCharVerification("groupname", "'", G_Con, "Product", "", 1)
            Call Sk_SpcCharVerification("groupname", "'", G_Con, "group", "", 1)
            Call Sk_SpcCharVerification("Pname", "'", G_Con, "Party", "", 1) 'partygroup
            '---
            Call as_breakInvoiceINSeriesAndCSNO(enmTableTypeForInvoiceBreaking.BreakInvoice_SALE, "", #1/1/1001#, #1/1/1001#, "")
            Call as_breakInvoiceINSeriesAndCSNO(enmTableTypeForInvoiceBreaking.BreakInvoice_CREDIT, "", #1/1/1001#, #1/1/1001#, "")
            Call as_breakInvoiceINSeriesAndCSNO(enmTableTypeForInvoiceBreaking.BreakInvoice_DEBIT, "", #1/1/1001#, #1/1/1001#, "")
            Call as_breakInvoiceINSeriesAndCSNO(enmTableTypeForInvoiceBreaking.BreakInvoice_QUOTATION, "", #1/1/1001#, #1/1/1001#, "")
            Call as_breakInvoiceINSeriesAndCSNO(enmTableTypeForInvoiceBreaking.BreakInvoice_TRANSFEROUT, "", #1/1/1001#, #1/1/1001#, "")
            Call as_breakInvoiceINSeriesAndCSNO(enmTableTypeForInvoiceBreaking.BreakInvoice_MONEY_RECIEPT, "", #1/1/1001#, #1/1/1001#, "")
            Call as_breakInvoiceINSeriesAndCSNO(enmTableTypeForInvoiceBreaking.BreakInvoice_VOUCHER, "", #1/1/1001#, #1/1/1001#, "")
            Call as_breakInvoiceINSeriesAndCSNO(enmTableTypeForInvoiceBreaking.BreakInvoice_JOURNAL, "", #1/1/1001#, #1/1/1001#, "")
            Call as_breakInvoiceINSeriesAndCSNO(enmTableTypeForInvoiceBreaking.BreakInvoice_SAMPLE, "", #1/1/1001#, #1/1/1001#, "")
            '-----19/04/2015

            Call asPrepairInvMaxNoTable("SALE")
            Call asPrepairInvMaxNoTable("TOUT")

            Call asCheckIfDatamaintananceIsRequiredOrNot(1)
        Else
            Call asCheckIfDatamaintananceIsRequiredOrNot(5) 'Do This 1st!!
        End If

        Call CreateLinkTablejk()
        ' A PMSUR link failure shows its own message box and returns False, skipping every step
        ' after it.
        If MaintainPmsUrLinks("DataMaintenance", True) = False Then
            Return False
        End If
        Call JK_CreateLinkTableForTmp()
        Call JK_CreateLinkTableForMFG()

        Call pms.G_Con.Execute("Delete  * from invtaxdetail")
        ' Unlike the multi-utility path, this one also calls pmsDeleteErrorTextFile after emptying
        ' invtaxdetail.
        Call pmsDeleteErrorTextFile()
        Call UpdateAccountExtraInformation(False)

        '20.11.2014 For Shifting Product.Scheduleref to ScheduleH

        '20.05.2015

        Call ShiftScheduleHInToProductMaster()
        '05/01/2016
        Call PutSalesReturnDetailF5NetRate()
        'Verify Dll and Other Files
        ans = MsgBox("Verify Dll and Other Files ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2)
        ' JK_PerformRegDll and Class1.JK_detectAccept run only when the user answers Yes. No is
        ' the default button.
        If ans = MsgBoxResult.Yes Then
            JK_PerformRegDll()
            Class1.JK_detectAccept(pms.DotNetVal)
        End If

        ' For Missing Taxes Updation Date: 30/11/2024
        ans = MsgBox("Verify Taxes ? ", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2)
        If ans = MsgBoxResult.Yes Then
        End If

        Dim sqlys As String
        Dim rec As New ADODB.Recordset

        ' Same one-time SBG_LASTYEAR step as in DataMaintenance_Multiutility, keyed by the same
        ' flag row, so whichever of the two runs first does the work.
        sqlys = "select * from parameter2 where ucase(fieldname1)='SBG_LASTYEAR' AND FIELDVALUE1=1"
        rec.Open(sqlys, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic)
        If rec.RecordCount = 0 Then
            Dim closingTool As New pmsClosing.clsClosingMain
            Dim ret As New ArrayList
            Dim DBType As String = "accdb"
            If Not System.IO.File.Exists(pms.fileName & ".accdb") Then
                DBType = "mdb"
            End If
            ret = closingTool.pmsUpdateFields(pms.fileName, WArea, DBType, False)
            sqlys = "INSERT INTO PARAMETER2 (FIELDNAME1, FIELDVALUE1)VALUES('SBG_LASTYEAR',1)"
            Call pms.G_Con.Execute(sqlys)
        End If
        rec.Close()
        Using da As New System.Data.OleDb.OleDbDataAdapter("Select sectorid from [company]", pms.ADOStrcnn)
            Dim dt As New DataTable
            da.Fill(dt)
            ' Sector 5 here gets only the variety check, without the unit-plan update that
            ' DataMaintenance_Multiutility also runs.
            If dt.Rows(0)("sectorid") = 5 Then
                pmsRetailCommonCode.asVerifyVarietyForPMSR(1, False)
            End If
            dt.Dispose()
        End Using
        WriteUserlog("Data Maintanance Attempted.", "1", "", "", "", "", "", "", Nothing, 1, 0)
        msgStr = "Data Maintenance Completed. " & vbCr &
            "After successfull DataMaintenance, It is required to restart PMS."
        MsgBox(msgStr, MsgBoxStyle.Information)

        Call asSetTimerSetting(isTimer1Enabled, isTimer2Enabled, isTimer3Enabled, isTimer4Enabled, isTimer5Enabled, isTimer6Enabled, isTimer7Enabled, isTimerSaverEnabled, isPicture1Visible)
        ' The completion notice appears before the timers are restored and MDIForm1's
        ' mnuutlchacomp_Click runs.
        Call pms.MDIForm1.mnuutlchacomp_Click(eventSender:=VariantType.Empty, eventArgs:=EventArgs.Empty)
        msgStr = vbNullString
        ans = Nothing
        rowAffected = Nothing
        fieldStr = vbNullString
        tmpFile = vbNullString
        BackupFile = vbNullString
        backupName = vbNullString
        I = 0
        msgResult = Nothing
        isTimer1Enabled = False
        isTimer2Enabled = False
        isTimer3Enabled = False
        isTimer4Enabled = False
        isTimer5Enabled = False
        isTimer6Enabled = False
        isTimer7Enabled = False
        isTimerSaverEnabled = False
    End Function

    ''' <summary>
    ''' One-time correction of stored net rates in saledetail, transferoutdetail and packdetail. It
    ''' uses its own connection on ADOStrcnn, so it can run while the shared connections are closed
    ''' during maintenance. For each table it selects the lines whose formatted netrate differs from
    ''' a recalculated value and writes the recalculated value back line by line. The return value
    ''' is the total count of updated rows, or 0 when the SALEPACKTOUTCORRECTSALENET flag already
    ''' reads "1".
    ''' </summary>
    Public Function UpdateNetRateForWrongCtrlF5Discount() As Integer
        Dim ret As Integer
        Dim oleCmd As OleDb.OleDbCommand
        Dim oleRec2 As OleDb.OleDbCommand
        Dim oleRec As OleDb.OleDbDataReader
        Dim oleConForMaintainNetRate As OleDb.OleDbConnection
        Try
            'Check whether maintenance is completed or not

            Dim boolMaintenanceNotCompleted As Boolean = True

            ' An error while reading the flag is caught and leaves boolMaintenanceNotCompleted
            ' True, so the correction runs.
            Dim drParameterData() As DataRow = GetParameter2DataTable("fieldname1='SALEPACKTOUTCORRECTSALENET'", False, 0, True)
            If drParameterData.Count > 0 Then
                If drParameterData(0)("fieldvalue1").ToString.Equals("1") = True Then
                    boolMaintenanceNotCompleted = False

                End If
            End If

            If boolMaintenanceNotCompleted = False Then


                Return 0

            End If

        Catch ex As Exception

        End Try

        oleConForMaintainNetRate = New OleDb.OleDbConnection
        oleConForMaintainNetRate.ConnectionString = ADOStrcnn
        ' The recalculated rate is (quantity × rate − discount + tax) ÷ (quantity + freequantity)
        ' when scheme is empty, and the same total ÷ quantity otherwise. For quantity 10, rate 5,
        ' discount 2, tax 3 and free 2, that is 51 ÷ 12 = 4.25 without a scheme and 51 ÷ 10 = 5.1
        ' with one. Both sides are compared as text with two fixed and up to twelve optional
        ' decimals, so 4.25 and 4.2500001 count as different.
        oleCmd = New OleDb.OleDbCommand("SELECT INVNO,RECPOS,INVDATE,PNO1,PNAME,FORMAT(NETRATE,'########0.00############') AS NETRATES,FORMAT(CALCNETRATE,'########0.00############') AS CALCNETRATES FROM( Select sale.invno, saledetail.recpos, sale.invdate,saledetail.pno1,product.pname,saledetail.netrate,iif(saledetail.scheme='',(((saledetail.quantity*saledetail.rate)-saledetail.discount)+saledetail.tax)/(saledetail.quantity+saledetail.freequantity),(((saledetail.quantity*saledetail.rate)-saledetail.discount)+saledetail.tax)/(saledetail.quantity)) as CalcNetRate  from (sale left join saledetail on sale.invno=saledetail.invno)left join product on saledetail.pno1=product.pno1) WHERE FORMAT(NETRATE,'########0.00############')<>FORMAT(CALCNETRATE,'########0.00############')")

        Try
            oleConForMaintainNetRate.Open()
            oleCmd.Connection = oleConForMaintainNetRate
            oleCmd.CommandType = CommandType.Text
            ' The reader stays open while oleRec2 runs its updates on the same connection, one per
            ' row it returns.
            oleRec = oleCmd.ExecuteReader
            oleRec2 = New OleDb.OleDbCommand
            oleRec2.Connection = oleConForMaintainNetRate
            oleRec2.CommandType = CommandType.Text
            If oleRec.HasRows Then
                While oleRec.Read
                    ' The new rate goes into the SQL text through Val, while invno and recpos are
                    ' bound to the two ? placeholders. OleDb binds these by position, so the
                    ' AddWithValue order must match the order of the placeholders.
                    oleRec2.CommandText = "update saledetail set netrate=" & Val(oleRec("CALCNETRATES")) & " where invno=? and recpos=?"
                    oleRec2.Parameters.Clear()
                    oleRec2.Parameters.AddWithValue("@invno", oleRec("INVNO"))
                    oleRec2.Parameters.AddWithValue("@recpos", oleRec("RECPOS"))
                    ' ret adds up rows affected across all three tables, and that sum is what the
                    ' function returns.
                    ret = ret + oleRec2.ExecuteNonQuery()
                End While

                Try
                    If oleRec.IsClosed = False Then oleRec.Close()
                    oleCmd.Dispose()
                    oleRec2.Dispose()
                Catch ex As Exception

                End Try

            End If
        Catch ex As Exception

        End Try
        ' The second and third passes reuse the connection opened in the first pass. If that open
        ' failed, ExecuteReader throws, the error is caught, and the pass is skipped.
        oleCmd = New OleDb.OleDbCommand("SELECT INVNO,RECPOS,INVDATE,PNO1,PNAME,FORMAT(NETRATE,'########0.00############') AS NETRATES,FORMAT(CALCNETRATE,'########0.00############') AS CALCNETRATES FROM( Select transferout.invno, transferoutdetail.recpos, transferout.invdate,transferoutdetail.pno1,product.pname,transferoutdetail.netrate,iif(transferoutdetail.scheme='',(((transferoutdetail.quantity*transferoutdetail.rate)-transferoutdetail.discount)+transferoutdetail.tax)/(transferoutdetail.quantity+transferoutdetail.freequantity),(((transferoutdetail.quantity*transferoutdetail.rate)-transferoutdetail.discount)+transferoutdetail.tax)/(transferoutdetail.quantity)) as CalcNetRate  from (transferout left join transferoutdetail on transferout.invno=transferoutdetail.invno)left join product on transferoutdetail.pno1=product.pno1) WHERE FORMAT(NETRATE,'########0.00############')<>FORMAT(CALCNETRATE,'########0.00############')")
        Try
            oleCmd.Connection = oleConForMaintainNetRate
            oleCmd.CommandType = CommandType.Text
            oleRec = oleCmd.ExecuteReader
            oleRec2 = New OleDb.OleDbCommand
            oleRec2.Connection = oleConForMaintainNetRate
            oleRec2.CommandType = CommandType.Text
            If oleRec.HasRows Then
                While oleRec.Read
                    oleRec2.CommandText = "update transferoutdetail set netrate=" & Val(oleRec("CALCNETRATES")) & " where invno=? and recpos=?"
                    oleRec2.Parameters.Clear()
                    oleRec2.Parameters.AddWithValue("@invno", oleRec("INVNO"))
                    oleRec2.Parameters.AddWithValue("@recpos", oleRec("RECPOS"))
                    ret = ret + oleRec2.ExecuteNonQuery()
                End While

                Try
                    If oleRec.IsClosed = False Then oleRec.Close()
                    oleCmd.Dispose()
                    oleRec2.Dispose()
                Catch ex As Exception

                End Try

            End If
        Catch ex As Exception

        End Try


        ' Same recalculation and per-line update for pack and packdetail.
        oleCmd = New OleDb.OleDbCommand("SELECT INVNO,RECPOS,INVDATE,PNO1,PNAME,FORMAT(NETRATE,'########0.00############') AS NETRATES,FORMAT(CALCNETRATE,'########0.00############') AS CALCNETRATES FROM( Select pack.invno, packdetail.recpos, pack.invdate,packdetail.pno1,product.pname,packdetail.netrate,iif(packdetail.scheme='',(((packdetail.quantity*packdetail.rate)-packdetail.discount)+packdetail.tax)/(packdetail.quantity+packdetail.freequantity),(((packdetail.quantity*packdetail.rate)-packdetail.discount)+packdetail.tax)/(packdetail.quantity)) as CalcNetRate  from (pack left join packdetail on pack.invno=packdetail.invno)left join product on packdetail.pno1=product.pno1) WHERE FORMAT(NETRATE,'########0.00############')<>FORMAT(CALCNETRATE,'########0.00############')")
        Try
            oleCmd.Connection = oleConForMaintainNetRate
            oleCmd.CommandType = CommandType.Text
            oleRec = oleCmd.ExecuteReader
            oleRec2 = New OleDb.OleDbCommand
            oleRec2.Connection = oleConForMaintainNetRate
            oleRec2.CommandType = CommandType.Text
            If oleRec.HasRows Then
                While oleRec.Read
                    oleRec2.CommandText = "update packdetail set netrate=" & Val(oleRec("CALCNETRATES")) & " where invno=? and recpos=?"
                    oleRec2.Parameters.Clear()
                    oleRec2.Parameters.AddWithValue("@invno", oleRec("INVNO"))
                    oleRec2.Parameters.AddWithValue("@recpos", oleRec("RECPOS"))
                    ret = ret + oleRec2.ExecuteNonQuery()
                End While
                Try
                    If oleRec.IsClosed = False Then oleRec.Close()
                    oleCmd.Dispose()
                    oleRec2.Dispose()
                Catch ex As Exception

                End Try
            End If
        Catch ex As Exception

        End Try


        Try
            ' The flag is written only when InTernalPara exists. Delete followed by insert keeps a
            ' single flag row. Without the table the flag is never written, so the correction runs
            ' again on every maintenance.
            If TableExists_GetSchema("InTernalPara", oleConForMaintainNetRate.ConnectionString) = True Then
                oleCmd = New OleDb.OleDbCommand("delete * from InTernalPara where fieldname1='SALEPACKTOUTCORRECTSALENET'", oleConForMaintainNetRate)
                oleCmd.ExecuteNonQuery()
                oleCmd = New OleDb.OleDbCommand("insert into InTernalPara (fieldname1, fieldvalue1)values('SALEPACKTOUTCORRECTSALENET','1')", oleConForMaintainNetRate)
                oleCmd.ExecuteNonQuery()
                oleCmd.Dispose()
            End If
        Catch ex As Exception

        End Try

        Try
            ' The connection is closed only when it is not already closed. Any error here is
            ' swallowed so the count is still returned.
            If oleConForMaintainNetRate.State <> ConnectionState.Closed Then
                oleConForMaintainNetRate.Close()
            End If
        Catch ex As Exception

        End Try

        Return ret
    End Function

    ''' <summary>
    ''' One-time reset of dates outside the company year. It reads yearfrom and yearto from the
    ''' first company row. For each table it selects rows with any date outside that table's allowed
    ''' window, sets each offending date to yearfrom, and issues one UPDATE per row keyed by the
    ''' row's id. The flag is written in CheckMaintenanceCompletedForDateCorrection before any
    ''' correction, so a run that stops partway is not repeated. Errors on single rows are swallowed
    ''' and the loop continues.
    ''' </summary>
    Private Sub CorrectWrongEnteredDate()
        If CheckMaintenanceCompletedForDateCorrection() = True Then Exit Sub

        Dim dDate1, dDate2 As DateTime
        Dim dt As New DataTable
        Dim sqlStr As String = String.Empty
        Dim daForData As OleDb.OleDbDataAdapter
        Dim condStr As String = String.Empty
        Dim con As OleDb.OleDbConnection
        Dim cmd As OleDb.OleDbCommand
        Dim dr As DataRow
        Dim TableOfData As DataTable
        Dim str As String = String.Empty
        ' The brackets let money and the other names be used as table names in Access SQL even
        ' where they clash with reserved words.
        Dim arrDeTables() As String = New String() {"[money]", "[voucher]", "[journal]"}

        con = New OleDb.OleDbConnection
        con.ConnectionString = ADOStrcnn
        con.Open()

        'Correcting date in company table
        sqlStr = "select yearfrom,yearto  from company"
        daForData = New OleDb.OleDbDataAdapter(sqlStr, ADOStrcnn)
        daForData.Fill(dt)
        ' dDate1 (yearfrom) is both the lower bound of most windows and the value written over
        ' every date found out of range.
        dDate1 = CDate(dt.Rows(0)("yearfrom"))
        dDate2 = CDate(dt.Rows(0)("yearto"))

        For Each TableName As String In arrDeTables

            ' Selects rows where mopdate or cleardate lies before yearfrom or after yearto. Each
            ' row is then re-checked field by field, so only the out-of-range fields appear in the
            ' SET list. The # literals use MM/dd/yyyy, the order Access expects in date literals.
            sqlStr = "select mno,mopdate,cleardate from " & TableName & " where mopdate < #" & Format(dDate1, "MM/dd/yyyy") & "# or mopdate > #" & Format(dDate2, "MM/dd/yyyy") & "# Or cleardate < #" & Format(dDate1, "MM/dd/yyyy") & "# Or cleardate > #" & Format(dDate2, "MM/dd/yyyy") & "#"
            daForData = New OleDb.OleDbDataAdapter(sqlStr, ADOStrcnn)
            TableOfData = New DataTable
            daForData.Fill(TableOfData)
            If TableOfData.Rows.Count > 0 Then
                For Each dr In TableOfData.Rows
                    If IsDBNull(dr("mopdate")) = False Then
                        If dr("mopdate") < dDate1 Or dr("mopdate") > dDate2 Then
                            str = " mopdate=#" & Format(dDate1, "MM/dd/yyyy") & "# "
                        End If
                    End If
                    If IsDBNull(dr("cleardate")) = False Then
                        If dr("cleardate") < dDate1 Or dr("cleardate") > dDate2 Then
                            ' When both dates are out of range the clauses are joined with a
                            ' comma, giving one UPDATE that sets mopdate and cleardate to yearfrom
                            ' together.
                            If str.Trim <> "" Then
                                str = str & ", cleardate=#" & Format(dDate1, "MM/dd/yyyy") & "# "
                            Else
                                str = " cleardate=#" & Format(dDate1, "MM/dd/yyyy") & "# "
                            End If
                        End If
                    End If
                    If str.Trim <> "" Then
                        condStr = "update " & TableName & " Set " & str & " where mno=?"
                        ' str is emptied as soon as the statement is built, so the next row starts
                        ' with no SET clauses.
                        str = ""
                        Try
                            cmd = New OleDb.OleDbCommand(condStr, con)
                            cmd.Parameters.AddWithValue("@mno", dr("mno"))
                            cmd.ExecuteNonQuery()
                        Catch ex As Exception
                        End Try
                    End If
                Next
            End If
        Next

        ' LRdetail rows are selected when lrdate or DueDate lies outside yearfrom to yearto, and
        ' each row is updated by sno.
        sqlStr = "select sno,lrdate ,DueDate from LRdetail where lrdate < #" & Format(dDate1, "MM/dd/yyyy") & "# or lrdate > #" & Format(dDate2, "MM/dd/yyyy") & "# Or DueDate < #" & Format(dDate1, "MM/dd/yyyy") & "# Or DueDate > #" & Format(dDate2, "MM/dd/yyyy") & "#"
        daForData = New OleDb.OleDbDataAdapter(sqlStr, ADOStrcnn)
        TableOfData = New DataTable
        daForData.Fill(TableOfData)
        If TableOfData.Rows.Count > 0 Then
            For Each dr In TableOfData.Rows


                If IsDBNull(dr("lrdate")) = False Then
                    If dr("lrdate") < dDate1 Or dr("lrdate") > ToDate Then
                        str = " lrdate=#" & Format(dDate1, "MM/dd/yyyy") & "# "
                    End If
                End If

                If IsDBNull(dr("DueDate")) = False Then
                    If dr("DueDate") < dDate1 Or dr("DueDate") > ToDate Then
                        If str.Trim <> "" Then
                            str = str & ", DueDate=#" & Format(dDate1, "MM/dd/yyyy") & "# "
                        Else
                            str = " DueDate=#" & Format(dDate1, "MM/dd/yyyy") & "# "
                        End If

                    End If
                End If

                If str.Trim <> "" Then
                    condStr = "update LRdetail Set " & str & " where sno=?"
                    str = ""
                    Try
                        cmd = New OleDb.OleDbCommand(condStr, con)
                        cmd.Parameters.AddWithValue("@sno", dr("sno"))
                        cmd.ExecuteNonQuery()
                    Catch ex As Exception
                    End Try
                End If
            Next
        End If


        ' CompanyScheme uses the same yearfrom-to-yearto window on FrmDate and ToDate, and updates
        ' by sno.
        sqlStr = "select sno,FrmDate ,ToDate from CompanyScheme where FrmDate < #" & Format(dDate1, "MM/dd/yyyy") & "# or FrmDate > #" & Format(dDate2, "MM/dd/yyyy") & "# Or ToDate < #" & Format(dDate1, "MM/dd/yyyy") & "# Or ToDate > #" & Format(dDate2, "MM/dd/yyyy") & "#"
        daForData = New OleDb.OleDbDataAdapter(sqlStr, ADOStrcnn)
        TableOfData = New DataTable
        daForData.Fill(TableOfData)
        If TableOfData.Rows.Count > 0 Then
            For Each dr In TableOfData.Rows
                If IsDBNull(dr("FrmDate")) = False Then
                    If dr("FrmDate") < dDate1 Or dr("FrmDate") > dDate2 Then
                        str = " FrmDate=#" & Format(dDate1, "MM/dd/yyyy") & "# "
                    End If
                End If
                If IsDBNull(dr("ToDate")) = False Then
                    If dr("ToDate") < dDate1 Or dr("ToDate") > dDate2 Then
                        If str.Trim <> "" Then
                            str = str & ", ToDate=#" & Format(dDate1, "MM/dd/yyyy") & "# "
                        Else
                            str = " ToDate=#" & Format(dDate1, "MM/dd/yyyy") & "# "
                        End If
                    End If
                End If

                If str.Trim <> "" Then
                    condStr = "update CompanyScheme Set " & str & " where sno=?"
                    str = ""
                    Try
                        cmd = New OleDb.OleDbCommand(condStr, con)
                        cmd.Parameters.AddWithValue("@sno", dr("sno"))
                        cmd.ExecuteNonQuery()
                    Catch ex As Exception
                    End Try
                End If
            Next
        End If

        ' CompanyOrder allows lrdate from one month before yearfrom up to yearto. Every selected
        ' row with a non-null lrdate is reset without a second check, because the query already
        ' proved it out of range.
        sqlStr = "select sno,lrdate  from CompanyOrder where lrdate < #" & Format(dDate1.AddMonths(-1), "MM/dd/yyyy") & "# or lrdate > #" & Format(dDate2, "MM/dd/yyyy") & "#"
        daForData = New OleDb.OleDbDataAdapter(sqlStr, ADOStrcnn)
        TableOfData = New DataTable
        daForData.Fill(TableOfData)
        If TableOfData.Rows.Count > 0 Then
            For Each dr In TableOfData.Rows
                If IsDBNull(dr("lrdate")) = False Then
                    str = " lrdate=#" & Format(dDate1, "MM/dd/yyyy") & "# "
                End If

                If str.Trim <> "" Then
                    condStr = "update CompanyOrder Set " & str & " where sno=?"
                    str = ""
                    Try
                        cmd = New OleDb.OleDbCommand(condStr, con)
                        cmd.Parameters.AddWithValue("@sno", dr("sno"))
                        cmd.ExecuteNonQuery()
                    Catch ex As Exception
                    End Try
                End If
            Next
        End If

        ' creditdetail allows RetInvDate from one month before yearfrom to yearto, and expdate up
        ' to ten years past yearto. Offending fields are set to yearfrom by creditno.
        sqlStr = "select creditno,RetInvDate,expdate  from creditdetail where RetInvDate < #" & Format(dDate1.AddMonths(-1), "MM/dd/yyyy") & "# or RetInvDate > #" & Format(dDate2, "MM/dd/yyyy") & "# or   expdate > #" & Format(dDate2.AddYears(10), "MM/dd/yyyy") & "#"
        daForData = New OleDb.OleDbDataAdapter(sqlStr, ADOStrcnn)
        TableOfData = New DataTable
        daForData.Fill(TableOfData)
        If TableOfData.Rows.Count > 0 Then
            For Each dr In TableOfData.Rows
                If IsDBNull(dr("RetInvDate")) = False Then
                    If dr("RetInvDate") < dDate1.AddMonths(-1) Or dr("RetInvDate") > dDate2 Then
                        str = " RetInvDate=#" & Format(dDate1, "MM/dd/yyyy") & "# "
                    End If
                End If

                If IsDBNull(dr("expdate")) = False Then
                    If dr("expdate") > dDate2.AddYears(10) Then
                        If str.Trim <> "" Then
                            str = str & ",expdate=#" & Format(dDate1, "MM/dd/yyyy") & "# "
                        Else
                            str = " expdate=#" & Format(dDate1, "MM/dd/yyyy") & "# "

                        End If

                    End If
                End If

                If str.Trim <> "" Then
                    condStr = "update creditdetail Set " & str & " where creditno=?"
                    str = ""
                    Try
                        cmd = New OleDb.OleDbCommand(condStr, con)
                        cmd.Parameters.AddWithValue("@creditno", dr("creditno"))
                        cmd.ExecuteNonQuery()
                    Catch ex As Exception
                    End Try
                End If
            Next
        End If

        ' A second pass over creditdetail uses a wider lower bound for RetInvDate, ten years
        ' before yearfrom, with the same upper bounds as the first pass.
        sqlStr = "select creditno,expdate,RetInvDate  from creditdetail where RetInvDate < #" & Format(dDate1.AddYears(-10), "MM/dd/yyyy") & "# or RetInvDate > #" & Format(dDate2, "MM/dd/yyyy") & "# or   expdate > #" & Format(dDate2.AddYears(10), "MM/dd/yyyy") & "#"
        daForData = New OleDb.OleDbDataAdapter(sqlStr, ADOStrcnn)
        TableOfData = New DataTable
        daForData.Fill(TableOfData)
        If TableOfData.Rows.Count > 0 Then
            For Each dr In TableOfData.Rows
                If IsDBNull(dr("RetInvDate")) = False Then
                    If dr("RetInvDate") < dDate1.AddYears(-10) Or dr("RetInvDate") > dDate2 Then
                        str = " RetInvDate=#" & Format(dDate1, "MM/dd/yyyy") & "# "
                    End If
                End If

                If IsDBNull(dr("expdate")) = False Then
                    If dr("expdate") > dDate2.AddYears(10) Then
                        If str.Trim <> "" Then
                            str = str & ", expdate=#" & Format(dDate1, "MM/dd/yyyy") & "# "
                        Else
                            str = " expdate=#" & Format(dDate1, "MM/dd/yyyy") & "# "
                        End If
                    End If
                End If

                If str.Trim <> "" Then
                    condStr = "update debitdetail Set " & str & " where creditno=?"
                    str = ""
                    Try
                        cmd = New OleDb.OleDbCommand(condStr, con)
                        cmd.Parameters.AddWithValue("@creditno", dr("creditno"))
                        cmd.ExecuteNonQuery()
                    Catch ex As Exception
                    End Try
                End If
            Next
        End If

        ' transferin allows duedate from yearfrom to three years past yearto. Any selected row
        ' with a duedate is reset by sno.
        sqlStr = "select sno,duedate from transferin where duedate < #" & Format(dDate1, "MM/dd/yyyy") & "# or duedate > #" & Format(dDate2.AddYears(3), "MM/dd/yyyy") & "#"
        daForData = New OleDb.OleDbDataAdapter(sqlStr, ADOStrcnn)
        TableOfData = New DataTable
        daForData.Fill(TableOfData)
        If TableOfData.Rows.Count > 0 Then
            For Each dr In TableOfData.Rows
                If IsDBNull(dr("duedate")) = False Then
                    str = " duedate=#" & Format(dDate1, "MM/dd/yyyy") & "# "
                End If

                If str.Trim <> "" Then
                    condStr = "update transferin Set " & str & " where sno=?"
                    str = ""
                    Try
                        cmd = New OleDb.OleDbCommand(condStr, con)
                        cmd.Parameters.AddWithValue("@sno", dr("sno"))
                        cmd.ExecuteNonQuery()
                    Catch ex As Exception
                    End Try
                End If
            Next
        End If

        ' transferinDetail allows mfgdate from ten years before yearfrom up to yearto, and expdate
        ' up to ten years past yearto.
        sqlStr = "select sno,mfgdate,expdate from transferinDetail where mfgdate < #" & Format(dDate1.AddYears(-10), "MM/dd/yyyy") & "# or mfgdate > #" & Format(dDate2, "MM/dd/yyyy") & "# or   expdate > #" & Format(dDate2.AddYears(10), "MM/dd/yyyy") & "#"
        daForData = New OleDb.OleDbDataAdapter(sqlStr, ADOStrcnn)
        TableOfData = New DataTable
        daForData.Fill(TableOfData)
        If TableOfData.Rows.Count > 0 Then
            For Each dr In TableOfData.Rows
                If IsDBNull(dr("mfgdate")) = False Then
                    If dr("mfgdate") < dDate1.AddYears(-10) Or dr("mfgdate") > dDate2 Then
                        str = " mfgdate=#" & Format(dDate1, "MM/dd/yyyy") & "# "
                    End If
                End If
                If IsDBNull(dr("expdate")) = False Then
                    If dr("expdate") > dDate2.AddYears(10) Then
                        If str.Trim <> "" Then
                            str = str & ",expdate=#" & Format(dDate1, "MM/dd/yyyy") & "# "
                        Else
                            str = "expdate=#" & Format(dDate1, "MM/dd/yyyy") & "# "
                        End If
                    End If
                End If

                If str.Trim <> "" Then
                    condStr = "update transferindetail Set " & str & " where sno=?"
                    str = ""
                    Try
                        cmd = New OleDb.OleDbCommand(condStr, con)
                        cmd.Parameters.AddWithValue("@sno", dr("sno"))
                        cmd.ExecuteNonQuery()
                    Catch ex As Exception
                    End Try
                End If
            Next
        End If

        ' transferout uses the same duedate window as transferin, but its rows are keyed by invno.
        sqlStr = "select invno,duedate from transferout where duedate < #" & Format(dDate1, "MM/dd/yyyy") & "# or duedate > #" & Format(dDate2.AddYears(3), "MM/dd/yyyy") & "#"
        daForData = New OleDb.OleDbDataAdapter(sqlStr, ADOStrcnn)
        TableOfData = New DataTable
        daForData.Fill(TableOfData)
        If TableOfData.Rows.Count > 0 Then
            For Each dr In TableOfData.Rows
                If IsDBNull(dr("duedate")) = False Then
                    str = " duedate=#" & Format(dDate1, "MM/dd/yyyy") & "# "
                End If

                If str.Trim <> "" Then
                    condStr = "update transferout Set " & str & " where invno=?"
                    str = ""
                    Try
                        cmd = New OleDb.OleDbCommand(condStr, con)
                        cmd.Parameters.AddWithValue("@invno", dr("invno"))
                        cmd.ExecuteNonQuery()
                    Catch ex As Exception
                    End Try
                End If
            Next
        End If


        ' discount rows have no single id, so each update is matched on partycode and prodcode,
        ' bound in that order to the two placeholders.
        sqlStr = "select partycode,prodcode,FromDt,ToDt from discount where FromDt < #" & Format(dDate1, "MM/dd/yyyy") & "# or FromDt > #" & Format(dDate2, "MM/dd/yyyy") & "# or ToDt < #" & Format(dDate1, "MM/dd/yyyy") & "# or ToDt > #" & Format(dDate2, "MM/dd/yyyy") & "#"
        daForData = New OleDb.OleDbDataAdapter(sqlStr, ADOStrcnn)
        TableOfData = New DataTable
        daForData.Fill(TableOfData)
        If TableOfData.Rows.Count > 0 Then
            For Each dr In TableOfData.Rows
                If IsDBNull(dr("FromDt")) = False Then
                    If dr("FromDt") < dDate1 Or dr("FromDt") > dDate2 Then
                        str = " FromDt=#" & Format(dDate1, "MM/dd/yyyy") & "# "
                    End If
                End If
                If IsDBNull(dr("ToDt")) = False Then
                    If dr("ToDt") < dDate1 Or dr("ToDt") > dDate2 Then
                        If str.Trim <> "" Then
                            str = str & ", ToDt=#" & Format(dDate1, "MM/dd/yyyy") & "# "
                        Else
                            str = " ToDt=#" & Format(dDate1, "MM/dd/yyyy") & "# "
                        End If
                    End If
                End If

                If str.Trim <> "" Then
                    condStr = "update discount Set " & str & " where partycode=? and prodcode=?"
                    str = ""
                    Try
                        cmd = New OleDb.OleDbCommand(condStr, con)
                        cmd.Parameters.AddWithValue("@partycode", dr("partycode"))
                        cmd.Parameters.AddWithValue("@prodcode", dr("prodcode"))
                        cmd.ExecuteNonQuery()
                    Catch ex As Exception
                    End Try
                End If
            Next
        End If
        ' Only the update connection is closed. The adapters opened and closed their own
        ' connections from ADOStrcnn.
        con.Close()

    End Sub

    ''' <summary>
    ''' Returns True when the CorrectWrongEnteredDate flag row already exists, which makes the
    ''' caller skip the correction. Otherwise it inserts the flag into internalpara and returns
    ''' False, so the correction runs now and is skipped afterwards. G_OleCon is opened with
    ''' ADOStrcnn when closed. A failed insert is swallowed and still returns False, so the
    ''' correction runs now and its check runs again next time.
    ''' </summary>
    Private Function CheckMaintenanceCompletedForDateCorrection() As Boolean

        Dim str As String = String.Empty
        Dim drParameterData() As DataRow = GetParameter2DataTable("fieldname1='CorrectWrongEnteredDate'", False, 0, True)
        If drParameterData.Length > 0 Then Return True

        If pms.G_OleCon.State = ConnectionState.Closed Then
            pms.G_OleCon.ConnectionString = pms.ADOStrcnn
            pms.G_OleCon.Open()
        End If

        str = "Insert into internalpara (fieldname1,FieldValue1) values ('CorrectWrongEnteredDate',1)"
        Dim oleCmd As New OleDb.OleDbCommand(str, pms.G_OleCon)
        Try
            oleCmd.ExecuteNonQuery()
            ' After the insert, GetParameter2DataTable is called again with True and 2000. The
            ' value it returns is not used here.
            drParameterData = GetParameter2DataTable("fieldname1='CorrectWrongEnteredDate'", True, 2000, True)
        Catch ex As Exception

        End Try

        Return False
    End Function

    ''' <summary>
    ''' One-time step keyed by ScheduleHShiftedToProduct. It collects every group whose
    ''' SpecialRemarks is not empty and sets ScheduleH = 1 on all products in those groups. Only
    ''' then does it insert the flag. When no group qualifies the flag is not written, so the check
    ''' runs again on the next maintenance.
    ''' </summary>
    Public Function ShiftScheduleHInToProductMaster()
        Dim dtFromPmsw As New DataTable
        Dim daForPmsw As New OleDb.OleDbDataAdapter
        Dim str As String = String.Empty
        Dim groupStr As String = String.Empty
        Dim oleCmd As OleDb.OleDbCommand
        Dim drParameterData() As DataRow
        drParameterData = GetParameter2DataTable("fieldname1='ScheduleHShiftedToProduct'", False, 0, True)
        If drParameterData.Length > 0 Then Exit Function

        str = "select groupname From [group] Where SpecialRemarks <> ''"
        daForPmsw = New OleDb.OleDbDataAdapter(str, ADOStrcnn)
        daForPmsw.Fill(dtFromPmsw)
        If dtFromPmsw.Rows.Count > 0 Then
            For I As Integer = 0 To dtFromPmsw.Rows.Count - 1
                If groupStr.Trim <> "" Then
                    ' Names are quoted and their apostrophes doubled, so A'B becomes 'A''B' inside
                    ' the IN list, for example ('G1','A''B').
                    groupStr = groupStr & ",'" & Replace(dtFromPmsw.Rows(I)("groupname").ToString(), "'", "''") & "'"
                Else
                    groupStr = "'" & Replace(dtFromPmsw.Rows(I)("groupname").ToString(), "'", "''") & "'"
                End If
            Next

            If groupStr.Trim = "" Then Exit Function
            ' G_OleCon is opened with whatever connection string it already holds and is left open
            ' afterwards.
            If G_OleCon.State = ConnectionState.Closed Then
                G_OleCon.Open()
            End If
            oleCmd = New OleDb.OleDbCommand("update product set ScheduleH=1 where groupname in (" & groupStr & ")", G_OleCon)
            oleCmd.ExecuteNonQuery()

            oleCmd = New OleDb.OleDbCommand("Insert  into InternalPara (FieldName1,FieldValue1) values('ScheduleHShiftedToProduct',1)", G_OleCon)
            oleCmd.ExecuteNonQuery()
            drParameterData = GetParameter2DataTable("fieldname1='ScheduleHShiftedToProduct'", True, 2000, True)
        End If

    End Function

    ''' <summary>
    ''' One-time fill of missing net values in salesreturndetail, keyed by the PutF5NetRate flag. It
    ''' returns True when the flag already exists and False after doing the work. The flag is
    ''' inserted even when the update failed, so the fill is not tried again.
    ''' </summary>
    Private Function PutSalesReturnDetailF5NetRate() As Boolean

        Dim str As String = String.Empty
        Dim drParameterData() As DataRow = GetParameter2DataTable("fieldname1='PutF5NetRate'", False, 0, True)
        If drParameterData.Length > 0 Then Return True

        ' G_OleCon is given ADOStrcnn and opened when it is closed, and it stays open for later
        ' callers.
        If pms.G_OleCon Is Nothing OrElse pms.G_OleCon.State = ConnectionState.Closed Then
            pms.G_OleCon.ConnectionString = pms.ADOStrcnn
            pms.G_OleCon.Open()
        End If

        ' Only rows whose NetRate is 0 or null change. NetAmount = (quantity + quantityfree) ×
        ' rate1 + taxamount − discount, and NetRate is that amount ÷ (quantity + quantityfree).
        ' For quantity 4, free 1, rate1 10, tax 5 and discount 3, NetAmount = 50 + 5 − 3 = 52 and
        ' NetRate = 10.4.
        str = "update salesreturndetail set NetRate=((((quantity + quantityfree) * rate1) + taxamount)  - discount) /  (quantity + quantityfree) ,  NetAmount =((((quantity + quantityfree) * rate1) + taxamount)  - discount) where NetRate = 0 or NetRate is null"
        Dim oleCmd As New OleDb.OleDbCommand(str, pms.G_OleCon)
        Try
            oleCmd.ExecuteNonQuery()
        Catch ex As Exception

        End Try

        str = "Insert into internalpara (fieldname1,FieldValue1) values ('PutF5NetRate',1)"
        oleCmd = New OleDb.OleDbCommand(str, pms.G_OleCon)
        Try
            oleCmd.ExecuteNonQuery()
            drParameterData = GetParameter2DataTable("fieldname1='PutF5NetRate'", True, 2000, True)
        Catch ex As Exception

        End Try

        Return False
    End Function

End Class
