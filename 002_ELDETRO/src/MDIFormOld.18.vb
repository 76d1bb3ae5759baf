' Launches an external updater or validator, re-checks a licence grace period stored in the
' parameter2 table, and opens the sale-entry and packing-slip windows from menu clicks. The
' launcher tries a fixed list of executables in order and stops at the first one that starts
' without failing within three seconds. The grace checks read plain or encrypted day-month-year
' text from numbered parameter rows and compare it with an invoice date. They set the shared
' pmsLicenseExpired flag and Label18's visibility. The menu handlers log the menu use, count the
' open copies of the target form, follow UseMultiWindow, and apply menu rights before showing the
' form.
Imports System.Diagnostics.Eventing
Imports System.Drawing.Drawing2D
Imports System.IO
Imports System.Runtime.InteropServices.ComTypes
Imports AxInterop
Imports Microsoft.Office.Interop
Imports Microsoft.VisualBasic.Logging
Imports Microsoft.Win32
Imports PmsPartyModificationNet4v2.Party
Imports PmsRmAppNet4V2
Imports PmsUserRightsNet4
Imports PMSWNET.Globals
Imports PMSWNET.Sk_Mod_Req_Globalfunction
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Text

Partial Class MDIFormOld
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Candidates are tried in this order: the caller's path, three validator files in the
    ''' application folder, and PmsUpdater.exe last. Blank or missing entries are skipped. A failing
    ''' candidate is recorded and the next one is tried, so an exception escapes only after every
    ''' existing candidate has failed.
    ''' </summary>
    Private Sub LaunchUpdaterExecutable(ByVal updaterPath As String, ByVal arguments As String)
        Dim smartUpdaterPath As String = IO.Path.Combine(My.Application.Info.DirectoryPath, "PmsUpdater.exe")
        Dim executableCandidates As String() = {
        updaterPath,
        IO.Path.Combine(My.Application.Info.DirectoryPath, "PmsValidator.exe"),
        IO.Path.Combine(My.Application.Info.DirectoryPath, "PmsAutoUpdateValidator.exe"),
        IO.Path.Combine(My.Application.Info.DirectoryPath, "PmsAutoUpdater.exe"),
        smartUpdaterPath
    }

        ' Keeps only the most recent failure, so the rethrown exception belongs to the last
        ' existing candidate that failed.
        Dim lastError As Exception = Nothing
        ' The Where filter drops Nothing and whitespace entries, so a null updaterPath never
        ' reaches File.Exists.
        For Each executablePath As String In executableCandidates.Where(Function(path) Not String.IsNullOrWhiteSpace(path))
            If Not IO.File.Exists(executablePath) Then
                Continue For
            End If

            Try
                ' A null arguments value becomes empty, so the prefixing and Trim below still
                ' work.
                Dim finalArguments = If(arguments, String.Empty)
                ' Only the two updater file names get the install-path prefix, matched
                ' case-insensitively on the file name alone. Validators receive the caller's
                ' arguments unchanged.
                If String.Equals(System.IO.Path.GetFileName(executablePath), "PmsUpdater.exe", StringComparison.OrdinalIgnoreCase) OrElse
               String.Equals(System.IO.Path.GetFileName(executablePath), "PmsUpdater.preflight.exe", StringComparison.OrdinalIgnoreCase) Then
                    ' Example: with application folder C:\App and arguments "/silent", the updater
                    ' receives /installpath:"C:\App" /silent. The quotes keep a folder name
                    ' containing spaces as one argument.
                    finalArguments = "/installpath:" & Chr(34) & My.Application.Info.DirectoryPath & Chr(34) & " " & finalArguments
                End If
                ' Starts through the shell with the application folder as working directory, so
                ' relative paths used by the child resolve there.
                Dim startInfo As New ProcessStartInfo() With {
                .FileName = executablePath,
                .Arguments = finalArguments.Trim(),
                .UseShellExecute = True,
                .WorkingDirectory = My.Application.Info.DirectoryPath,
                .WindowStyle = ProcessWindowStyle.Normal
                }

                Dim launched = Process.Start(startInfo)
                ' Shell execution can return Nothing when no new process is created. Treating that
                ' as a failure moves on to the next candidate.
                If launched Is Nothing Then
                    Throw New InvalidOperationException("Windows did not return an updater process.")
                End If

                ' Waits up to 3000 ms. A child that is still running after that counts as started.
                ' A child that exited in that time counts as started only if its exit code is
                ' zero.
                If launched.WaitForExit(3000) Then
                    If launched.ExitCode <> 0 Then
                        Throw New InvalidOperationException($"{System.IO.Path.GetFileName(executablePath)} exited during startup with code {launched.ExitCode}.")
                    End If
                End If
                ' The first candidate that reaches here ends the method, and later candidates are
                ' never tried.
                Return
            Catch ex As Exception
                lastError = ex
            End Try
        Next

        ' If no candidate file existed, lastError is still Nothing and a FileNotFoundException
        ' naming the caller's path is thrown instead.
        If lastError IsNot Nothing Then
            Throw lastError
        End If

        Throw New IO.FileNotFoundException("No updater or validator executable was found.", updaterPath)
    End Sub

    ''' <summary>
    ''' When the licence is flagged expired, checks grace slots 1 to 4. Each slot is a parameter2
    ''' row whose name is Label18's Tag followed by the slot number. A slot whose stored date is
    ''' more than 15 days before kInvDate is used up, and the next slot is tried. The first slot
    ''' that is missing, empty, or within 15 days clears the flag. If all four slots are used up,
    ''' the flag stays set.
    ''' </summary>
    Public Sub pmsCheckGraceRegistrationPeriodFromParameter(ByRef kInvDate As Date)
        ' Errors jump to ErrPart, which logs them and resumes at the following statement, so a
        ' failed query or conversion does not end the check.
        On Error GoTo ErrPart
        LogLicenseValidationMessage("Grace parameter check started with invoice date " &
                                    Format(kInvDate, "dd/MM/yyyy") & ".",
                                    "pmsCheckGraceRegistrationPeriodFromParameter",
                                    "PmsMdiMain.vb",
                                    False)
        If pmsLicenseExpired = True Then
            Dim cGraceFieldName As String = String.Empty
            ' Grace window per slot, in days. It is set back to the same value whenever a slot is
            ' used up.
            Dim iGraceDay As Int16 = 15
            Dim iGraceSlot As Int16 = 1
            Dim rsGrace As New ADODB.Recordset
            Dim sGraceExpiryDate As String = String.Empty
            Dim cEn As New PmsGuidSourceNet4.Encrypt

            ' Str puts a leading space before positive numbers, and the trims remove it. With a
            ' Tag of "ABC", the first name is "ABC1".
            cGraceFieldName = Sk_FrmCpanel.Label18.Tag & LTrim(RTrim(Str(iGraceSlot)))

            ' The loop ends either with Exit Do, which grants access below, or with Exit Sub once
            ' the fourth slot is used up.
            Do Until iGraceSlot > 4
                ' The name is compared with the upper-cased column, so only an upper-case Tag can
                ' match a row.
                Dim sSearch = "Select * from parameter2 where ucase(fieldname1)='" & cGraceFieldName & "'"
                LogLicenseValidationMessage("Grace parameter query started: " & sSearch & ".",
                                            "pmsCheckGraceRegistrationPeriodFromParameter",
                                            "PmsMdiMain.vb",
                                            False)

                ' One Recordset is reopened on every pass, which is why the used-up branch closes
                ' it before moving to the next slot.
                rsGrace.Open(sSearch, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

                sGraceExpiryDate = ""
                If rsGrace.RecordCount > 0 Then
                    sGraceExpiryDate = rsGrace.Fields("filedvalue2").Value
                    LogLicenseValidationMessage("Grace parameter '" & cGraceFieldName & "' returned '" & sGraceExpiryDate & "'.",
                                                "pmsCheckGraceRegistrationPeriodFromParameter",
                                                "PmsMdiMain.vb",
                                                False)
                    If sGraceExpiryDate <> "" Then
                        ' Values longer than 17 characters are treated as encrypted and decrypted.
                        ' Shorter values are used directly as the date text.
                        If Len(sGraceExpiryDate) > 17 Then
                            sGraceExpiryDate = cEn.decryption(sGraceExpiryDate)
                            LogLicenseValidationMessage("Grace parameter '" & cGraceFieldName & "' decrypted to '" & sGraceExpiryDate & "'.",
                                                        "pmsCheckGraceRegistrationPeriodFromParameter",
                                                        "PmsMdiMain.vb",
                                                        False)
                        End If

                        Dim dtGraceExpiry As Date

                        ' Characters 1–2, 3–4 and 5–8 are read as day, month and year and joined
                        ' with slashes. The result is converted to Date using the current
                        ' culture's date order.
                        dtGraceExpiry = Microsoft.VisualBasic.Left(sGraceExpiryDate, 2) & "/" &
                            Mid(sGraceExpiryDate, 3, 2) & "/" &
                            Mid(sGraceExpiryDate, 5, 4)

                        ' dtGraceExpiry is already typed Date, so this test passes whenever the
                        ' assignment above produced a value.
                        If IsDate(dtGraceExpiry) Then
                            Dim dDiff As Int16

                            ' The result is positive when the invoice date is later than the
                            ' stored date. A gap of 20 days exceeds 15 and uses up the slot, while
                            ' a gap of 10 days grants access.
                            dDiff = DateDiff(DateInterval.Day, dtGraceExpiry, kInvDate)
                            LogLicenseValidationMessage("Grace parameter '" & cGraceFieldName & "' gives day-diff=" & dDiff & ".",
                                                        "pmsCheckGraceRegistrationPeriodFromParameter",
                                                        "PmsMdiMain.vb",
                                                        False)
                            If dDiff > iGraceDay Then
                                rsGrace.Close()
                                Sk_FrmCpanel.Label18.Visible = True
                                iGraceDay = 15
                                iGraceSlot = iGraceSlot + 1
                                ' Reaching 5 means slots 1 to 4 were all used up. Label18 is
                                ' hidden, the flag stays True, and the recordset was already
                                ' closed above.
                                If iGraceSlot = 5 Then
                                    Sk_FrmCpanel.Label18.Visible = False
                                    pmsLicenseExpired = True
                                    cGraceFieldName = Sk_FrmCpanel.Label18.Tag & LTrim(RTrim(Str(iGraceSlot)))
                                    LogLicenseValidationMessage("All grace parameter slots exhausted. Licence remains expired.",
                                                                "pmsCheckGraceRegistrationPeriodFromParameter",
                                                                "PmsMdiMain.vb",
                                                                False)
                                    Exit Sub
                                Else
                                    cGraceFieldName = Sk_FrmCpanel.Label18.Tag & LTrim(RTrim(Str(iGraceSlot)))
                                End If
                            Else
                                Exit Do
                            End If
                        Else
                            Exit Do
                        End If
                    Else
                        Exit Do
                    End If
                Else
                    Exit Do
                End If
            Loop

            ' Reached only through Exit Do, meaning the current slot still grants access.
            Sk_FrmCpanel.Label18.Visible = False
            pmsLicenseExpired = False
            LogLicenseValidationMessage("Grace parameter '" & cGraceFieldName & "' allowed access. Licence marked active.",
                                        "pmsCheckGraceRegistrationPeriodFromParameter",
                                        "PmsMdiMain.vb",
                                        False)

            rsGrace.Close()
        Else
            ' A licence not flagged expired on entry skips the parameter reads, and the flag is
            ' simply set to False.
            Sk_FrmCpanel.Label18.Visible = False
            pmsLicenseExpired = False
            LogLicenseValidationMessage("Grace parameter loop completed without expiry. Licence marked active.",
                                        "pmsCheckGraceRegistrationPeriodFromParameter",
                                        "PmsMdiMain.vb",
                                        False)
        End If
        Exit Sub
ErrPart:
        LogLicenseValidationMessage("VB runtime error " & Err.Number & " in grace validation: " & Err.Description,
                                    "pmsCheckGraceRegistrationPeriodFromParameter",
                                    "PmsMdiMain.vb",
                                    True)
        ' Execution continues with the statement after the one that raised the error.
        Resume Next
    End Sub
    ''' <summary>
    ''' Same check without logging and with every error ignored. It uses a 45-day window and only
    ''' the rows named with suffixes "1" and "2".
    ''' </summary>
    Public Sub pmsCheckGraceRegistrationPeriodFromParameter_G(ByRef kInvDate As Date)
        On Error Resume Next
        If pmsLicenseExpired = True Then
            Dim cGraceFieldName As String = String.Empty
            Dim iGraceDay As Int16 = 45
            Dim rsGrace As New ADODB.Recordset
            Dim sGraceExpiryDate As String = String.Empty
            Dim cEn As New PmsGuidSourceNet4.Encrypt

            cGraceFieldName = Sk_FrmCpanel.Label18.Tag & "1"
            Do Until iGraceDay > 45

                Dim sSearch = "Select * from parameter2 where ucase(fieldname1)='" & cGraceFieldName & "'"
                rsGrace.Open(sSearch, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                sGraceExpiryDate = ""
                If rsGrace.RecordCount > 0 Then
                    sGraceExpiryDate = rsGrace.Fields("filedvalue2").Value
                    If sGraceExpiryDate <> "" Then
                        If Len(sGraceExpiryDate) > 17 Then
                            sGraceExpiryDate = cEn.decryption(sGraceExpiryDate)
                        End If
                        Dim dtGraceExpiry As Date

                        dtGraceExpiry = Microsoft.VisualBasic.Left(sGraceExpiryDate, 2) & "/" & Mid(sGraceExpiryDate, 3, 2) & "/" & Mid(sGraceExpiryDate, 5, 4)
                        If IsDate(dtGraceExpiry) Then
                            Dim dDiff As Int16
                            dDiff = DateDiff(DateInterval.Day, dtGraceExpiry, kInvDate)
                            ' The stored date is more than 45 days before the invoice date, so the
                            ' row named with suffix "2" is queried next with the same window.
                            If dDiff > iGraceDay Then
                                rsGrace.Close()
                                Sk_FrmCpanel.Label18.Visible = True
                                iGraceDay = 45
                                cGraceFieldName = Sk_FrmCpanel.Label18.Tag & "2"
                            Else
                                Exit Do
                            End If
                        Else
                            Exit Do
                        End If
                    Else
                        Exit Do
                    End If
                Else
                    Exit Do
                End If
            Loop

            ' Whenever the loop ends, the expired flag is cleared and Label18 is hidden.
            Sk_FrmCpanel.Label18.Visible = False
            pmsLicenseExpired = False
            rsGrace.Close()
        End If
    End Sub

    ''' <summary>
    ''' Records the menu use, then either activates an open Form3, creates another copy, or takes
    ''' the default Form3 instance. It then applies menu rights and shows the form. sbTrace collects
    ''' numbered timestamps at each step and is only built in memory here.
    ''' </summary>
    Public Sub mnusaleent_Click(sender As System.Object, e As System.EventArgs) Handles mnusaleent.Click
        On Error GoTo ErrPart
        Dim sTime As String = String.Empty
        Dim sbTrace As New StringBuilder
        sTime = ": " & Format(Now, "ddMMyy hh:mm:ss tt")
        sbTrace.Append("1: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
        pmsRmapp.jkWriteRmwFiles("Sale Entry", "mnusaleent_Click", My.Application.Info.DirectoryPath, "MDI", 1)
        sbTrace.Append("2: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
        asCreateFileForRecentUsedMenu("Sale Entry", "mnusaleent_Click", "MDI", 1)
        sbTrace.Append("3: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)

        Menu3 = 201
        Dim frm As Object
        Dim sString As String = String.Empty
        Dim arr() As String
        Dim sMsg As String = String.Empty
        Dim bActivated As Boolean = False
        If UseMultiWindow Then
            sbTrace.Append("4: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
            ' The helper returns "count|PMS|details". arr(0) is the number of open copies, and
            ' arr(1) lists them separated by /PMS/ for the prompt.
            sString = asCheckFormIsOpened("Form3")
            sbTrace.Append("5: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
            arr = Split(sString, "|PMS|")
            ' In multi-window mode, no open copy means a new form. If a copy is open but Form3 is
            ' not the active child, that copy is activated. If Form3 is active, the user is asked
            ' whether to open another.
            If Val(arr(0)) = 0 Then
                frm = New Form3
                sbTrace.Append("6: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
            Else
                sbTrace.Append("7: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
                If UCase(ActiveMdiChild.Name) <> UCase("FORM3") Then
                    sbTrace.Append("8: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
                    asSetFormActivate("Form3")
                    sbTrace.Append("9: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
                Else
                    sbTrace.Append("10: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
                    ' Above 27 open windows, the prompt adds a count of the rest. For example, 30
                    ' open copies add "3 window more......".
                    If Val(arr(0)) > 27 Then
                        sMsg = "Total No of Ditribution Form found opened: " & arr(0) & vbCr & vbCr & "Details are as under: " & vbCr & Replace(arr(1), "/PMS/", vbCr) & vbCr & vbCr & Val(arr(0)) - 27 & " window more......" & vbCr & vbCr & "Do you want to open one more?"
                    Else
                        sMsg = "Total No of Ditribution Form found opened: " & arr(0) & vbCr & vbCr & "Details are as under: " & vbCr & Replace(arr(1), "/PMS/", vbCr) & vbCr & vbCr & "Do you want to open one more?"
                    End If
                    sbTrace.Append("11: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
                    ' vbDefaultButton2 makes No the default, so pressing Enter declines and the
                    ' handler exits.
                    If MsgBox(sMsg, vbInformation + vbYesNo + vbDefaultButton2, "PMS Multi Window") = vbYes Then
                        frm = New Form3
                    Else
                        sbTrace.Append("12: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
                        Exit Sub
                    End If
                    sbTrace.Append("13: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
                End If
            End If
        Else
            sbTrace.Append("14: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
            sString = asCheckFormIsOpened("Form3")
            sbTrace.Append("15: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
            arr = Split(sString, "|PMS|")
            sbTrace.Append("16: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
            ' In single-window mode, exactly one open copy is activated if it is not the active
            ' child. If it is already active, asSetMultiWindowAuto decides whether a second copy
            ' may open.
            If Val(arr(0)) = 1 Then
                sbTrace.Append("17: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
                If UCase(ActiveMdiChild.Name) <> UCase("FORM3") Then
                    sbTrace.Append("18: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
                    If asSetFormActivate("Form3") Then
                        bActivated = True
                    End If
                    sbTrace.Append("19: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
                Else
                    sbTrace.Append("20: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
                    If asSetMultiWindowAuto("Form3", "DISTRIBUTION") Then
                        frm = New Form3
                    Else
                        sbTrace.Append("21: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
                        Exit Sub
                    End If
                    sbTrace.Append("22: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
                End If
            Else
                sbTrace.Append("23: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
                ' With no copy open, a new instance is created if asSetMultiWindowAuto allows it.
                ' Otherwise the default Form3 instance is used.
                If Val(arr(0)) = 0 Then
                    sbTrace.Append("24: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
                    If asSetMultiWindowAuto("Form3", "DITRIBUTION") Then
                        sbTrace.Append("25: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
                        frm = New Form3
                    Else
                        sbTrace.Append("26: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
                        frm = Form3
                    End If
                    sbTrace.Append("27: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
                Else
                    sbTrace.Append("28: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
                    ' Two or more open copies reuse the default Form3 instance.
                    frm = Form3
                    sbTrace.Append("29: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
                End If
            End If
        End If

        sbTrace.Append("30: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
        Sk_GetMenuRight(mnusaleent, frm, 0, 0)
        sbTrace.Append("31: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
        ' bActivated is set only when an existing copy was activated in single-window mode. In
        ' that case the form is not reshown and lblDrillDown is left as it is.
        If Not bActivated Then
            frm.lblDrillDown.Text = ""
            frm.Show()
            ' Form3_Shown is called after Show, so its work runs once the form is visible.
            frm.Form3_Shown()
        End If
        sbTrace.Append("32: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
        Exit Sub
ErrPart:
        ' Resumes after any failing step, so the remaining steps still run.
        Resume Next
    End Sub

    ''' <summary>
    ''' Opens a separate sale form owned by this form, so it stays above it and closes with it.
    ''' </summary>
    Private Sub mnuQuickSale_Click(sender As System.Object, e As System.EventArgs) Handles mnuQuickSale.Click
        On Error Resume Next
        Dim p As New pmsFrmSale
        p.Owner = Me
        p.Show()
    End Sub

    ''' <summary>
    ''' Does the same logging and open-copy handling as sale entry, but for Form333, testing
    ''' Form.ActiveForm instead of ActiveMdiChild. It then places the form at the top-left corner
    ''' and passes it to DistributionLoad_SP.
    ''' </summary>
    Private Sub mnusalepacking_Click(sender As System.Object, e As System.EventArgs) Handles mnusalepackingent.Click
        On Error Resume Next
        pmsRmapp.jkWriteRmwFiles("Pack/Chalan Entry", "mnusalepackingent_Click", My.Application.Info.DirectoryPath, "MDI", 1)
        asCreateFileForRecentUsedMenu("Pack/Chalan Entry", "mnusalepackingent_Click", "MDI", 1)

        Menu301 = 201
        Dim arr() As String
        Dim sMsg As String = ""
        Dim frm As Form
        Dim sString As String = ""
        If UseMultiWindow Then
            ' Same "count|PMS|details" result as for Form3, with the count in arr(0).
            sString = asCheckFormIsOpened("Form333")
            arr = Split(sString, "|PMS|")
            If Val(arr(0)) = 0 Then
                frm = New Form333
            Else
                frm = New Form333
                If UCase(Form.ActiveForm.Name) = UCase("Form333") Then
                    If Val(arr(0)) > 27 Then
                        sMsg = "Total No of PACKING SLIP Form found opened: " & arr(0) & vbCr & vbCr & "Details are as under: " & vbCr & Replace(arr(1), "/PMS/", vbCr) & vbCr & vbCr & Val(arr(0)) - 27 & " window more......" & vbCr & vbCr & "Do you want to open one more?"
                    Else
                        sMsg = "Total No of PACKING SLIP Form found opened: " & arr(0) & vbCr & vbCr & "Details are as under: " & vbCr & Replace(arr(1), "/PMS/", vbCr) & vbCr & vbCr & "Do you want to open one more?"
                    End If
                    ' No is the default button. Declining exits before menu rights are applied.
                    If MsgBox(sMsg, vbInformation + vbYesNo + vbDefaultButton2, "PMS Multi Window") = vbYes Then
                        frm = New Form333
                    Else
                        Exit Sub
                    End If
                Else
                    sString = asCheckFormIsOpened("Form333")
                    asSetFormActivate("Form333")
                End If
            End If
        Else
            sString = asCheckFormIsOpened("Form333")
            arr = Split(sString, "|PMS|")
            ' Single-window mode: a single open copy is activated when it is not the active form,
            ' and asSetMultiWindowAuto decides whether a second copy may open.
            If Val(arr(0)) = 1 Then
                If UCase(Form.ActiveForm.Name) <> UCase("Form333") Then
                    asSetFormActivate("Form333")
                Else
                    If asSetMultiWindowAuto("Form333", "PACKING SLIP") Then
                        frm = New Form333
                    Else
                        Exit Sub
                    End If
                End If
            ElseIf Val(arr(0)) = 0 Then
                If asSetMultiWindowAuto("Form333", "PACKING SLIP") Then
                    frm = New Form333
                Else
                    frm = Form333
                End If
            Else
                frm = Form333
            End If
            ' Only in single-window mode is the chosen form brought to the front before loading.
            frm.BringToFront()
        End If

        Sk_GetMenuRight(mnusalepackingent, frm, 0, 0)
        ' Places the form at the top-left corner of its container before DistributionLoad_SP runs.
        frm.Top = 0
        frm.Left = 0
        DistributionLoad_SP(frm)
    End Sub

End Class
