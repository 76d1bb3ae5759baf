' Handles shutdown of the main MDI window and a group of its menu commands, which open child
' forms, external modules and helper executables. Closing kills a helper process, ends the utility
' window and closes both database connections and the DAO workspace, taking one of two paths
' chosen by asFirstClosingStep. The auto-update command writes a state file under AUPatch, runs
' generated batch files that uninstall and reinstall a Windows service, and builds a
' "|PMS|"-joined string from the non-empty fields of Mytable1000 plus the registration number. It
' hands that string to LaunchUpdaterExecutable, which tries candidate executables in a fixed
' order. Most handlers run under On Error Resume Next, so a failing step is passed over rather
' than reported.
Imports ADODB.Recordset
Imports ADODB.Connection
Imports ADODB.Command
Imports PmsClosingNet4
Imports PmsUserRightsNet4.Sk_ModOperator
Imports PmsMglDspNet4
Imports SK_G_Mod_Globalfunction
Imports System.Data.OleDb
Imports System.Math
Imports System.Globalization.CultureInfo
Imports PmsUserRightsNet4
Imports PmsConversionNet4
Imports PmsConversionNet4.Sk_ModTypeConversion
Imports PmsPartyModificationNet4
Imports NetAudit
Imports SK_G_Mod_AccessGlobalfunction_ms_access
Imports SK_G_Mod_XmlGlobalfunctions
Imports System.Web.HttpUtility
Imports System.Security.Principal
Imports PmsEngToHinConverterNet4
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions
Imports PmsPartyModificationNet4.Sk_Mod_PartyModification

Partial Friend Class MDIFormNew
    Inherits System.Windows.Forms.Form

    Private Sub MDIForm1_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' When AllowChangeUSER is True the form closes without killing any process or closing any
        ' connection, so the open session survives the close.
        If AllowChangeUSER = True Then Exit Sub
        KillProcessByNamejk("pmsLt")
        ' The first-step path only ends the utility window and closes the connections, then resets
        ' the flag so a later close takes the fuller path below.
        If asFirstClosingStep = 1 Then
            If asMdlXML.smsUtilityWindowId > 0 Then
                ' The id is reset to 0 after termination so that any later check of
                ' smsUtilityWindowId sees no live window and does not terminate it twice.
                asMdlXML.asTerminateProcess(asMdlXML.smsUtilityWindowId)
                asMdlXML.smsUtilityWindowId = 0
            End If


            ' Order is Db, then G_Con, then DAO workspace 0; the same order is repeated in the
            ' other branch.
            Db.Close()
            G_Con.Close()
            DAODBEngine_definst.Workspaces(0).Close()
            asFirstClosingStep = 0
        Else
            Timer7.Enabled = False
            If asMdlXML.smsUtilityWindowId > 0 Then
                asMdlXML.asTerminateProcess(asMdlXML.smsUtilityWindowId)
                asMdlXML.smsUtilityWindowId = 0
            End If

            Dim retVal As Integer
            ' Sk_UnLoadReplica(0) runs while Db and G_Con are still open, before they are closed
            ' below.
            If Sk_UnLoadReplica(0) Then retVal = 1

            Db.Close()
            G_Con.Close()
            DAODBEngine_definst.Workspaces(0).Close()
            Dim FrmCpanel As Sk_FrmCpanel = Sk_FrmCpanel
            FrmCpanel = Nothing
            ' Directory.Delete without the recursive flag removes only an empty folder; a
            ' non-empty Marquee folder raises an IOException, and this handler has no On Error
            ' statement to absorb it.
            If IO.Directory.Exists(My.Application.Info.DirectoryPath & "\Marquee") Then
                IO.Directory.Delete(My.Application.Info.DirectoryPath & "\Marquee")
            End If
        End If

    End Sub
    Public Sub mnuaccmaster_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuaccmaster.Click
        On Error Resume Next
        Dim ObjPartyModificationMain As New PmsPartyModificationNet4.Main
        ' The third argument is 0; the connection and this form are passed so the party screen can
        ' open against the shared session.
        ObjPartyModificationMain.jkShowPartyModification(G_Con, Me, 0)
    End Sub
    Public Sub mnuaccmultivoucher_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuaccmultivoucher.Click
        On Error Resume Next

        SK_FrmMultiVoucher.BringToFront()
        ' The menu item and the form are passed to Sk_GetMenuRight before the form is parented and
        ' shown, and SK_ShowMultiVoucherForm is given an empty string as its second argument.
        Sk_GetMenuRight(mnuaccmultivoucher, SK_FrmMultiVoucher, 0, 0)
        SK_FrmMultiVoucher.MdiParent = Me
        SK_ShowMultiVoucherForm(SK_FrmMultiVoucher, "")


    End Sub
    Public Sub mnuaccountaccgroup_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuaccountaccgroup.Click
        On Error Resume Next
        SK_frmGroupAccountmaster.MdiParent = Me
        SK_frmGroupAccountmaster.BringToFront()
        SK_frmGroupAccountmaster.Show()
    End Sub
    Public Sub mnuAutoUpdate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuAutoUpdate.Click
        On Error Resume Next
        Dim myPrincipall As WindowsPrincipal = New WindowsPrincipal(WindowsIdentity.GetCurrent)
        ' If the preflight step fails, the method continues only when one of the three fallback
        ' executables exists; PmsUpdater.exe alone does not let it continue here, and with none
        ' present the user sees an error and the method returns.
        If PmsUpdaterPreflight.EnsureCurrent(Me) = False Then
            If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\PmsValidator.exe") OrElse
               System.IO.File.Exists(My.Application.Info.DirectoryPath & "\PmsAutoUpdateValidator.exe") OrElse
               System.IO.File.Exists(My.Application.Info.DirectoryPath & "\PmsAutoUpdater.exe") Then
            Else
                MessageBox.Show("The updater could not be prepared. See AUPatch\PmsUpdaterPreflight.log for details.", "Software Update", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End If
        End If

        Dim pmsUpdaterPath As String = PmsUpdaterPreflight.PreparedUpdaterPath
        On Error Resume Next
        Dim RetVal As Integer
        Dim myfile As System.IO.StreamWriter
        Dim ExePath As String
        Dim Query As String
        Dim Rst As New ADODB.Recordset


        ' The prepared path is replaced when blank or missing, trying PmsUpdater, PmsValidator,
        ' PmsAutoUpdateValidator and PmsAutoUpdater in that order; with none present the method
        ' exits without a message.
        If String.IsNullOrWhiteSpace(pmsUpdaterPath) OrElse IO.File.Exists(pmsUpdaterPath) = False Then
            If IO.File.Exists(My.Application.Info.DirectoryPath & "\PmsUpdater.exe") Then
                pmsUpdaterPath = My.Application.Info.DirectoryPath & "\PmsUpdater.exe"
            ElseIf IO.File.Exists(My.Application.Info.DirectoryPath & "\PmsValidator.exe") Then
                pmsUpdaterPath = My.Application.Info.DirectoryPath & "\PmsValidator.exe"
            ElseIf IO.File.Exists(My.Application.Info.DirectoryPath & "\PmsAutoUpdateValidator.exe") Then
                pmsUpdaterPath = My.Application.Info.DirectoryPath & "\PmsAutoUpdateValidator.exe"
            ElseIf IO.File.Exists(My.Application.Info.DirectoryPath & "\PmsAutoUpdater.exe") Then
                pmsUpdaterPath = My.Application.Info.DirectoryPath & "\PmsAutoUpdater.exe"
            Else
                Exit Sub
            End If
        End If

        If Not System.IO.Directory.Exists(My.Application.Info.DirectoryPath & "\AUPatch") Then
            IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\AUPatch")
        End If

        ' aucheckstate.dat is overwritten with STOP first; it becomes START only if the service is
        ' reinstalled below, and the data line is appended after either word.
        myfile = IO.File.CreateText((My.Application.Info.DirectoryPath & "\AUPatch\aucheckstate.dat"))
        myfile.WriteLine("STOP")
        myfile.Close()
        If IO.File.Exists(My.Application.Info.DirectoryPath & "\UnInstallService.bat") Then
            ExePath = My.Application.Info.DirectoryPath & "\UnInstallService.bat"
            ' Shell is called with Wait set to False, so the method does not wait for the batch to
            ' finish before going on.
            RetVal = Shell(ExePath, AppWinStyle.Hide, False, -1)

        Else
            ' The batch is generated only when missing and reused on later runs; it calls the .NET
            ' 4 InstallUtil with /u on WinServiceAUNet4.exe in the batch file's own folder
            ' (%~dp0).
            myfile = IO.File.CreateText(My.Application.Info.DirectoryPath & "\UnInstallService.bat")
            myfile.WriteLine()
            myfile.WriteLine("@echo off")
            myfile.WriteLine("%WINDIR%\Microsoft.NET\Framework\v4.0.30319\InstallUtil /u %~dp0\WinServiceAUNet4.exe")
            myfile.Close()
            ExePath = My.Application.Info.DirectoryPath & "\UnInstallService.bat"
            RetVal = Shell(ExePath, AppWinStyle.Hide, False, -1)

        End If

        ' Only the presence of the ALLOWAUTOUPDATE row is tested; its fieldvalue1 is not read. The
        ' else branch inserts the row, so a second run takes this first branch.
        Query = "Select fieldvalue1 from parameter2 where UCASE(fieldname1)='ALLOWAUTOUPDATE'"
        Rst.Open(Query, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        If Val(Rst.RecordCount) > 0 Then
            If IO.File.Exists(pmsUpdaterPath) Then

                ' The service is reinstalled, and START written, only when RegistrationNo is
                ' non-blank after trimming; otherwise the state file keeps STOP.
                If LTrim(RTrim(RegistrationNo)) <> "" Then
                    If IO.File.Exists(My.Application.Info.DirectoryPath & "\InstallService.bat") Then
                        ExePath = My.Application.Info.DirectoryPath & "\InstallService.bat"
                        RetVal = Shell(ExePath, AppWinStyle.Hide, False, -1)
                        myfile = IO.File.CreateText((My.Application.Info.DirectoryPath & "\AUPatch\aucheckstate.dat"))
                        myfile.WriteLine("START")
                        myfile.Close()
                    Else
                        myfile = IO.File.CreateText(My.Application.Info.DirectoryPath & "\InstallService.bat")

                        myfile.WriteLine()
                        myfile.WriteLine("@echo off")
                        myfile.WriteLine("%WINDIR%\Microsoft.NET\Framework\v4.0.30319\InstallUtil /i %~dp0\\WinServiceAUNet4.exe")
                        myfile.Close()
                        ExePath = My.Application.Info.DirectoryPath & "\InstallService.bat"
                        RetVal = Shell(ExePath, AppWinStyle.Hide, False, -1)
                        myfile = IO.File.CreateText((My.Application.Info.DirectoryPath & "\AUPatch\aucheckstate.dat"))
                        myfile.WriteLine("START")
                        myfile.Close()
                    End If
                End If

                Dim mysystem As New List(Of String)
                ' Each field of Mytable1000 becomes "NAME : value" with the name upper-cased,
                ' skipping DBNull values, empty strings and a field named rdlog in any case.
                ' Fields City="X", Phone=Null and rdlog="y" with RegistrationNo "R1" give "CITY :
                ' X|PMS|LIC NO : R1".
                For pmsTable As Integer = 0 To Mytable1000.Fields.Count - 1

                    If Not IsDBNull(Mytable1000.Fields(pmsTable).Value) Then
                        If Mytable1000.Fields(pmsTable).Value.ToString() <> String.Empty And Mytable1000.Fields(pmsTable).Name.ToLower <> "rdlog" Then
                            mysystem.Add(Mytable1000.Fields(pmsTable).Name.ToUpper & " : " & Mytable1000.Fields(pmsTable).Value)
                        End If
                    End If

                Next

                mysystem.Add("LIC NO : " & RegistrationNo.ToString())
                Dim MystrArray As String() = mysystem.ToArray()

                ' The writer opens in append mode (True), so the joined line follows the STOP or
                ' START word written earlier.
                myfile = My.Computer.FileSystem.OpenTextFileWriter((My.Application.Info.DirectoryPath & "\AUPatch\aucheckstate.dat"), True)
                myfile.WriteLine(String.Join("|PMS|", MystrArray))
                myfile.Close()

                ExePath = pmsUpdaterPath
                ' The same joined string becomes the updater's command line. Any exception from
                ' the launcher is absorbed by On Error Resume Next in this handler.
                LaunchUpdaterExecutable(ExePath, String.Join("|PMS|", MystrArray))
            End If
        Else
            ' The row is created with value 1, then the same install, collect and launch steps as
            ' the branch above run.
            G_Con.Execute("Insert into parameter2 (fieldname1,fieldvalue1)values('ALLOWAUTOUPDATE',1)")
            If IO.File.Exists(pmsUpdaterPath) Then

                If LTrim(RTrim(RegistrationNo)) <> "" Then
                    If IO.File.Exists(My.Application.Info.DirectoryPath & "\InstallService.bat") Then
                        ExePath = My.Application.Info.DirectoryPath & "\InstallService.bat"
                        RetVal = Shell(ExePath, AppWinStyle.Hide, False, -1)
                        myfile = IO.File.CreateText((My.Application.Info.DirectoryPath & "\AUPatch\aucheckstate.dat"))
                        myfile.WriteLine("START")
                        myfile.Close()
                    Else
                        myfile = IO.File.CreateText(My.Application.Info.DirectoryPath & "\InstallService.bat")

                        myfile.WriteLine()
                        myfile.WriteLine("@echo off")
                        myfile.WriteLine("%WINDIR%\Microsoft.NET\Framework\v4.0.30319\InstallUtil /i %~dp0\\WinServiceAUNet4.exe")
                        myfile.Close()
                        ExePath = My.Application.Info.DirectoryPath & "\InstallService.bat"
                        RetVal = Shell(ExePath, AppWinStyle.Hide, False, -1)
                        myfile = IO.File.CreateText((My.Application.Info.DirectoryPath & "\AUPatch\aucheckstate.dat"))
                        myfile.WriteLine("START")
                        myfile.Close()
                    End If
                End If
                Dim mysystem As New List(Of String)
                For pmsTable As Integer = 0 To Mytable1000.Fields.Count - 1

                    If Not IsDBNull(Mytable1000.Fields(pmsTable).Value) Then
                        If Mytable1000.Fields(pmsTable).Value.ToString() <> String.Empty And Mytable1000.Fields(pmsTable).Name.ToLower <> "rdlog" Then
                            mysystem.Add(Mytable1000.Fields(pmsTable).Name.ToUpper & " : " & Mytable1000.Fields(pmsTable).Value)
                        End If
                    End If

                Next

                mysystem.Add("LIC NO : " & RegistrationNo.ToString())
                Dim MystrArray As String() = mysystem.ToArray()

                myfile = My.Computer.FileSystem.OpenTextFileWriter((My.Application.Info.DirectoryPath & "\AUPatch\aucheckstate.dat"), True)
                myfile.WriteLine(String.Join("|PMS|", MystrArray))
                myfile.Close()

                ExePath = pmsUpdaterPath
                LaunchUpdaterExecutable(ExePath, String.Join("|PMS|", MystrArray))
            End If
        End If
        Exit Sub
ErrTrap:
        MsgBox(Err.Description, MsgBoxStyle.Information)
        Resume Next
    End Sub

    ''' <summary>
    ''' Tries each candidate in turn: the given path first, then four fixed executables in the
    ''' application folder. Blank paths and missing files are skipped. The first candidate that
    ''' starts and does not fail within three seconds ends the search.
    ''' </summary>
    Private Sub LaunchUpdaterExecutable(ByVal updaterPath As String, ByVal arguments As String)
        ' Prefer the prepared updater. Fall back to the current direct updater/validator build
        ' so the menu keeps working while the shipped executables are refreshed.
        Dim candidates As String() = {
            updaterPath,
            IO.Path.Combine(My.Application.Info.DirectoryPath, "PmsValidator.exe"),
            IO.Path.Combine(My.Application.Info.DirectoryPath, "PmsAutoUpdateValidator.exe"),
            IO.Path.Combine(My.Application.Info.DirectoryPath, "PmsAutoUpdater.exe"),
            IO.Path.Combine(My.Application.Info.DirectoryPath, "PmsUpdater.exe")
        }

        Dim launchError As Exception = Nothing

        For Each candidatePath As String In candidates.Where(Function(path) Not String.IsNullOrWhiteSpace(path))
            If Not IO.File.Exists(candidatePath) Then Continue For

            Try
                ' A null arguments value becomes an empty string so that the concatenation and
                ' Trim below always have a string to work on.
                Dim updaterArguments = If(arguments, String.Empty)
                ' Only PmsUpdater.exe and PmsUpdater.preflight.exe, compared case-insensitively,
                ' get the install folder prepended. With folder C:\App and arguments "A|PMS|B" the
                ' result is /installpath:"C:\App" A|PMS|B.
                If String.Equals(IO.Path.GetFileName(candidatePath), "PmsUpdater.exe", StringComparison.OrdinalIgnoreCase) OrElse
                   String.Equals(IO.Path.GetFileName(candidatePath), "PmsUpdater.preflight.exe", StringComparison.OrdinalIgnoreCase) Then
                    updaterArguments = "/installpath:""" & My.Application.Info.DirectoryPath & """ " & updaterArguments
                End If

                Dim startInfo As New ProcessStartInfo() With {
                    .FileName = candidatePath,
                    .Arguments = updaterArguments.Trim(),
                    .UseShellExecute = True,
                    .WorkingDirectory = My.Application.Info.DirectoryPath,
                    .WindowStyle = ProcessWindowStyle.Normal
                }

                Dim startedProcess = Process.Start(startInfo)
                ' With UseShellExecute set, Process.Start can return Nothing when no new process
                ' is started; that case counts as a failure and the next candidate is tried.
                If startedProcess Is Nothing Then Throw New InvalidOperationException("Windows did not return an updater process.")

                ' A process that exits within 3000 ms with a non-zero code counts as failed. One
                ' still running after that time, or one that exited with 0, counts as started.
                If startedProcess.WaitForExit(3000) AndAlso startedProcess.ExitCode <> 0 Then
                    Throw New InvalidOperationException(IO.Path.GetFileName(candidatePath) & " exited during startup with code " & startedProcess.ExitCode.ToString() & ".")
                End If

                Return
            Catch ex As Exception
                ' Only the latest failure is kept, so after the loop the exception from the last
                ' candidate that was tried is the one rethrown.
                launchError = ex
            End Try
        Next

        If launchError IsNot Nothing Then
            Throw launchError
        End If

        ' Reached only when no candidate file existed at all; the given updaterPath is reported as
        ' the missing file name.
        Throw New IO.FileNotFoundException("No updater or validator executable was found.", updaterPath)
    End Sub

    ''' <summary>
    ''' Returns True at once when PmsValidator.exe is present. Otherwise it asks the user, and on
    ''' Yes downloads a zip into the Patch folder, extracts it into the application folder and
    ''' returns whether the executable now exists. On No the result stays at its default of False.
    ''' </summary>
    Private Function PmsValidatorExist() As Boolean
        On Error Resume Next
        With Me
            Dim UpdatePath As String = "Patch"

            If Not System.IO.Directory.Exists(My.Application.Info.DirectoryPath & "\" & UpdatePath) Then
                System.IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\" & UpdatePath)
            End If

            If Not System.IO.File.Exists(My.Application.Info.DirectoryPath & "\PmsValidator.exe") Then
                Dim ans As MsgBoxResult = MsgBox("The file:PmsValidator.exe is not found!" & Chr(13) & Chr(10) & Chr(13) & Chr(10) & "This files needs to update my software." & Chr(13) & Chr(10) & "Download the missing file from server?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Software Update")
                If ans = MsgBoxResult.Yes Then
                    Dim sourcefile As String = "http://downloads.example/fl/dfile/download/PMSW/PmsValidator.zip"
                    Dim myWebClient As New System.Net.WebClient
                    Dim myUri As New System.Uri(sourcefile)
                    Dim destfile As String = My.Application.Info.DirectoryPath & "\" & UpdatePath & "\PmsValidator.zip"

                    Me.Cursor = Cursors.WaitCursor
                    ' The empty loop spins until the WebClient reports it is no longer busy, so
                    ' the zip is read only after the download has ended; the UI thread is held for
                    ' that whole time.
                    myWebClient.DownloadFileAsync(myUri, destfile)
                    Do While (myWebClient.IsBusy)
                    Loop

                    Dim zip As Ionic.Zip.ZipFile = Ionic.Zip.ZipFile.Read(destfile)
                    Dim entry As Ionic.Zip.ZipEntry
                    For Each entry In zip
                        ' Every entry goes into the application folder and replaces existing files
                        ' of the same name without asking.
                        entry.Extract(My.Application.Info.DirectoryPath, Ionic.Zip.ExtractExistingFileAction.OverwriteSilently)
                    Next
                    zip.Dispose()
                    Me.Cursor = Cursors.Default
                    Dim nameFile As String = My.Application.Info.DirectoryPath & "\PmsValidator.exe"
                    ' The result rests only on whether the executable exists after extraction, not
                    ' on whether the download itself succeeded.
                    If Not System.IO.File.Exists(nameFile) Then
                        PmsValidatorExist = False
                    Else
                        PmsValidatorExist = True
                    End If

                End If
            Else
                PmsValidatorExist = True
            End If
        End With
    End Function

    Public Sub mnuAwacsEmilan_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnuAwacsEmilan.Click
        ' This is a control-array handler; only index 1 acts, running
        ' AutoExport.dmOpenIMSPATCH_EXE, while index 0 and all other indexes do nothing.
        Dim Index As Short = mnuAwacsEmilan.GetIndex(eventSender)
        Select Case Index
            Case 0

            Case 1
                AutoExport.dmOpenIMSPATCH_EXE()
            Case Else

        End Select
    End Sub
    Public Sub mnuCardTypeMaster_Click(
                    ByVal eventSender As System.Object,
                    ByVal eventArgs As System.EventArgs
                                       )
        On Error Resume Next
        ' A new loyalty Main object is created and stored in pmslol on every call. The window
        ' handle is passed as an Integer through CInt.
        pmslol = New PmsLoyaltyProNet4.Main
        pmslol.ShowCardTypeEntry(G_Con, LoginOperator, CInt(Me.Handle))

    End Sub
    Public Sub mnuchangegroup_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuchangegroup.Click
        On Error Resume Next
        ' A result of 2 opens FrmMultiUtility; 0 or 2 then leaves the method. Any other result
        ' sets Menu_Renamed to -3336, fills the utility combo and shows Utility.
        Dim retval As Integer = PmsUtl.AS_LoadPopUp_081011(PmsUtl.AS_enmPopUpOption.OptionNew, "Change Group", "Change Group", "&Old", "&New")
        If retval = 2 Then
            FrmMultiUtility.MdiParent = Me
            FrmMultiUtility.StartPosition = FormStartPosition.CenterScreen
            FrmMultiUtility.Show()
        End If

        If retval = 2 Or retval = 0 Then Exit Sub
        Menu_Renamed = -3336
        UtilityComboAddInterChangeProductGroup()
        Utility.Show()

    End Sub
    Public Sub mnuconmaster_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuconmaster.Click
        On Error Resume Next
        JK_FrmRecipeMasterJK.MdiParent = Me
        JK_FrmRecipeMasterJK.BringToFront()
        JK_FrmRecipeMasterJK.Show()
    End Sub
    ''' <summary>
    ''' These three series handlers only set MnSeries, to 3 here, 1 for entry and 2 for
    ''' modification; they take no parameters and have no Handles clause.
    ''' </summary>
    Private Sub mnucrebillseriesdelete_Click()
        On Error Resume Next
        MnSeries = 3
    End Sub
    Private Sub mnucrebillseriesentry_Click()
        On Error Resume Next
        MnSeries = 1
    End Sub
    Private Sub mnucrebillseriesmodi_Click()
        On Error Resume Next
        MnSeries = 2
    End Sub
    Public Sub mnucreaprodveri_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnucreaprodveri.Click
        On Error Resume Next
        With Sk_FrmProduct
            .MdiParent = Me
            .Left = 0
            .Top = 0
            .BringToFront()
            .Show()
        End With
    End Sub
    Public Sub mnucrebillseries_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnucrebillseries.Click
        On Error Resume Next
        ' The menu item and SK_FrmInvseries are passed to Sk_GetMenuRight before the form is
        ' parented and shown.
        Sk_GetMenuRight(mnucrebillseries, SK_FrmInvseries, 0, 0)
        With SK_FrmInvseries
            .MdiParent = Me
            .Show()
            .BringToFront()
        End With
    End Sub
    Public Sub mnucredissupplier_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnucredissupplier.Click
        On Error Resume Next
        With SK_FrmDiscountSuppMaster
            .MdiParent = Me
            .Left = 0
            .Top = 0
            .BringToFront()
            .Show()
        End With
    End Sub

    Public Sub mnucretax_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnucretax.Click
        On Error Resume Next
        ' A new Form19 instance is created on each click, unlike the default-instance forms
        ' elsewhere, so repeated clicks open separate windows.
        With New Form19
            .BringToFront()
            .MdiParent = Me
            .Show()

        End With


    End Sub

    Public Sub MNUEMI_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        On Error Resume Next
        Dim pmsord As New pmsCommonNet4.xmlUtility
        ' Only the connection string and registration number are passed, with Nothing as the third
        ' argument; this handler has no Handles clause.
        pmsord.pmsOpenEMIEntryNormal(G_Con.ConnectionString, RegistrationNo, Nothing)
    End Sub
    Public Sub mnuExecuteAwacsMTD_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuExecuteAwacsMTD.Click
        On Error Resume Next
        Dim ExePath As String = My.Application.Info.DirectoryPath & "\EUTLPMSIE.exe"
        ' Both this and the next handler launch the same EUTLPMSIE.exe from the application folder
        ' with focus and do not wait for it to end.
        Shell(ExePath, AppWinStyle.NormalFocus)
    End Sub
    Public Sub mnuexecuteemilan_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuexecuteemilan.Click
        On Error Resume Next
        Dim ExePath As String = My.Application.Info.DirectoryPath & "\EUTLPMSIE.exe"
        Shell(ExePath, AppWinStyle.NormalFocus)
    End Sub
    Public Sub mnuFav1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFav1.Click
        Dim Index As Short = mnuFav1.GetIndex(eventSender)
        On Error Resume Next
        ' The Tag holds "FunctionName||Target". Target MDI calls the method on this form, F6 on
        ' Form11 and F7 on Form111; any other target is ignored. A Tag without "||" matches no
        ' target, so nothing is called.
        Dim str As String = mnuFav1(Index).Tag
        If str = "" Then Exit Sub
        Dim s As String() = Split(str, "||")
        Dim Fun_name As String = s(0)
        Dim Frm_name As String = s(1)
        If Fun_name = "" Then Exit Sub
        If Frm_name = "MDI" Then
            ' CallByName passes no arguments, so the named method must be callable without
            ' parameters.
            CallByName(Me, Fun_name, CallType.Method)
        ElseIf Frm_name = "F6" Then
            CallByName(Form11, Fun_name, CallType.Method)
        ElseIf Frm_name = "F7" Then
            CallByName(Form111, Fun_name, CallType.Method)
        End If
    End Sub
    Public Sub mnugroupunit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnugroupunit.Click

        On Error Resume Next
        Dim ObjConversionMain As New PmsConversionNet4.Main

        ObjConversionMain = New PmsConversionNet4.Main
        ' The unit master opens against the shared connection with this form passed as its owner.
        ObjConversionMain.pmsShowUnitMaster(G_Con, Me)
        Exit Sub
        MsgBox(Err.Description)
    End Sub
#Region "JK"
#End Region
End Class
