' Menu handlers of the main MDI window that switch add-on services on or off, run the software
' auto-update, and open master-data screens. The three activation handlers send the registration
' number and today's date to a web service. They store the reply as a 0 or 1 flag row in table
' parameter2, which the messages say takes effect after a restart. The auto-update handler picks
' an updater executable and toggles a Windows service through batch files. It also writes a state
' file under AUPatch and hands the updater a pipe-joined summary of the current company record.
' The master handlers open forms as MDI children or pass the shared connection and operator to an
' external library.
#Region "Imports"
Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports ADODB
Imports System.ComponentModel
Imports pmsGstValidationDll.pmsGstValidationDll
Imports System.Security.Principal
Imports System.IO
Imports Microsoft.VisualBasic.Compatibility
#End Region

Partial Friend Class MDIFormOld
    Inherits System.Windows.Forms.Form

#Region "Sm Menu Events"
#Region "pms IE-MAIL Activation"
    ''' <summary>
    ''' Asks the web service whether this registration may use IE-MAIL and mirrors the answer into
    ''' the USEIEMAIL row of parameter2. Nothing is called when the registration number is empty.
    ''' </summary>
    Public Sub mnuactivateiemail_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuactivateiemail.Click
        Try
            If asMdlXML.RegistrationNo = "" Then MsgBox("Registration No. Not Found !", MsgBoxStyle.Information) : Exit Sub
            Dim lcQueryString As String = String.Empty
            Dim ws As New com.telsavia.pmsWebService
            Dim lcWSCheckSrv As String = String.Empty

            ' Only the exact replies "FAILED" and "OK" change the database. The date is sent as
            ' text in day/month/year form, e.g. "05/03/2024".
            lcWSCheckSrv = ws.asWSCheckServices(6, asMdlXML.RegistrationNo, Format(Today, "dd/MM/yyyy"), True)
            If lcWSCheckSrv = "FAILED" Then
                ' An update only changes an existing row. If no USEIEMAIL row exists yet, nothing
                ' is written on refusal.
                lcQueryString = "update parameter2 set fieldvalue1=0 where fieldname1='USEIEMAIL'"
                pms.G_Con.Execute(lcQueryString)
                MsgBox("You do not have access right to use IE-MAIL utitlity." & vbCr & "Please contact to PMS Central Support for IE-MAIL activation." & vbCr & vbCr & "Please restart PMS Project to change effect.", MsgBoxStyle.Information, "PMS IE-MAIL Activation")
            ElseIf lcWSCheckSrv = "OK" Then
                ' The delete runs before the insert, so repeated activations leave a single
                ' USEIEMAIL row instead of piling up duplicates.
                lcQueryString = "Delete * from parameter2 where fieldname1='USEIEMAIL'"
                pms.G_Con.Execute(lcQueryString)
                lcQueryString = "INSERT INTO PARAMETER2 (FIELDNAME1,FIELDVALUE1)VALUES('USEIEMAIL',1)"
                pms.G_Con.Execute(lcQueryString)
                MsgBox("IE-MAIL facility has been activated sucessfully!" & vbCr & "For details, you may contact to PMS Central Support." & vbCr & vbCr & "Please restart your PMS project to change effect.", MsgBoxStyle.Information, "PMS IE-MAIL Activation")
            Else
                ' Any other reply, including an empty string, is shown verbatim together with the
                ' licence number and date so the user can report it.
                Dim lcMsg As String = "CheckServices : " & lcWSCheckSrv & vbCr & "Lic no : " & asMdlXML.RegistrationNo & " " & Format(Today, "dd/MM/yyyy") & vbCr
                lcMsg += "Internet access problem found!" & vbCr & "Try after some times or contact to PMS Central Support."
                MsgBox(lcMsg, MsgBoxStyle.Information, "PMS IE-MAIL Activation")
            End If
            ws = Nothing
        Catch ex As Exception
            ' Exceptions from the web call or the database land here. In that case the reference
            ' release above is skipped.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub
#End Region
#Region "pms MAIL Activation"
    ''' <summary>
    ''' Same flow as the IE-MAIL handler, but it uses a different service code and the USEMAIL flag
    ''' row.
    ''' </summary>
    Public Sub mnuactivatemail_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuactivatemail.Click
        Try
            Dim lcResult As String = String.Empty
            Dim lcQueryString As String = String.Empty
            If asMdlXML.RegistrationNo = "" Then MsgBox("Registration No. Not Found !", MsgBoxStyle.Information) : Exit Sub
            Dim ws As New com.telsavia.pmsWebService

            lcResult = ws.asWSCheckServices(5, asMdlXML.RegistrationNo, Format(Today, "dd/MM/yyyy"), True)
            If lcResult = "FAILED" Then
                lcQueryString = "update parameter2 set fieldvalue1=0 where fieldname1='USEMAIL'"
                pms.G_Con.Execute(lcQueryString)
                MsgBox("You do not have access right to use MAIL utitlity." & vbCr & "Please contact to PMS Central Support for MAIL activation." & vbCr & vbCr & "Please restart PMS Project to change effect.", MsgBoxStyle.Information, "PMS MAIL Activation")
            ElseIf lcResult = "OK" Then
                lcQueryString = "Delete * from parameter2 where fieldname1='USEMAIL'"
                pms.G_Con.Execute(lcQueryString)
                lcQueryString = "INSERT INTO PARAMETER2 (FIELDNAME1,FIELDVALUE1)VALUES('USEMAIL',1)"
                pms.G_Con.Execute(lcQueryString)
                MsgBox("MAIL facility has been activated sucessfully!" & vbCr & "For details, you may contact to PMS Central Support." & vbCr & vbCr & "Please restart your PMS project to change effect.", MsgBoxStyle.Information, "PMS MAIL Activation")
            Else
                Dim lcMsg As String = "CheckServices : " & lcResult & vbCr & "Lic no : " & asMdlXML.RegistrationNo & " " & Format(Today, "dd/MM/yyyy") & vbCr
                lcMsg += "Internet access problem found!" & vbCr & "Try after some times or contact to PMS Central Support."
                MsgBox(lcMsg, MsgBoxStyle.Information, "PMS MAIL Activation")
            End If
            ws = Nothing
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub
#End Region
#Region "pms SMS Activation"
    ''' <summary>
    ''' Same flow as the IE-MAIL handler for the USESMS flag row. The registration check comes after
    ''' the local declarations but still runs before any web call.
    ''' </summary>
    Public Sub mnuActivateSMS_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuActivateSMS.Click
        Try
            Dim lcResult As String = String.Empty
            Dim lcQueryString As String = String.Empty
            If asMdlXML.RegistrationNo = "" Then MsgBox("Registration No. Not Found !", MsgBoxStyle.Information) : Exit Sub
            Dim ws As New com.telsavia.pmsWebService

            lcResult = ws.asWSCheckServices(4, asMdlXML.RegistrationNo, Format(Today, "dd/MM/yyyy"), True)
            If lcResult = "FAILED" Then
                lcQueryString = "update parameter2 set fieldvalue1=0 where fieldname1='USESMS'"
                pms.G_Con.Execute(lcQueryString)
                MsgBox("You do not have access right to use SMS utitlity." & vbCr & "Please contact to PMS Central Support for SMS activation." & vbCr & vbCr & "Please restart PMS Project to change effect.", MsgBoxStyle.Information, "PMS SMS Activation")
            ElseIf lcResult = "OK" Then
                lcQueryString = "Delete * from parameter2 where fieldname1='USESMS'"
                pms.G_Con.Execute(lcQueryString)
                lcQueryString = "INSERT INTO PARAMETER2 (FIELDNAME1,FIELDVALUE1)VALUES('USESMS',1)"
                pms.G_Con.Execute(lcQueryString)
                MsgBox("SMS facility has been activated sucessfully!" & vbCr & "For details, you may contact to PMS Central Support." & vbCr & vbCr & "Please restart your PMS project to change effect.", MsgBoxStyle.Information, "PMS SMS Activation")
            Else
                ' VB6.Format yields the same day/month/year text as Format in the sibling
                ' handlers.
                Dim lcMsg As String = "CheckServices : " & lcResult & vbCr & "Lic no : " & asMdlXML.RegistrationNo & " " & VB6.Format(Today, "dd/MM/yyyy") & vbCr
                lcMsg += "Internet access problem found!" & vbCr & "Try after some times or contact to PMS Central Support."
                MsgBox(lcMsg, MsgBoxStyle.Information, "PMS SMS Activation")
            End If
            ws = Nothing
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub
#End Region
#Region "Auto Update"
    Public Sub mnuAutoUpdate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuAutoUpdate.Click
        ' With Resume Next, any failing statement, such as a missing file or a failed query, is
        ' skipped and the routine carries on with the next line.
        On Error Resume Next
        Dim principal As New WindowsPrincipal(WindowsIdentity.GetCurrent())
        Dim lc_Sh As Integer
        Dim FileSPath As String
        Dim fastr As IO.StreamWriter

        ' This only informs the user; the routine continues without administrator rights.
        If Not principal.IsInRole(WindowsBuiltInRole.Administrator) Then
            Dim result As MsgBoxResult = MsgBox("Unable to perform updation without administrator privilege." & vbNewLine & "Please run the program as administrator to perform updation successfully.", MsgBoxStyle.Information, "Software Update")
        End If

        FileSPath = String.Empty
        On Error Resume Next
        Dim Sql As String
        Sql = String.Empty
        Dim fso As New IWshRuntimeLibrary.FileSystemObject()
        Dim rs As New Recordset
        ' If the preflight step reports failure, the routine still proceeds as long as at least
        ' one fallback updater is already present. The check inspects three of the four
        ' candidates; PmsUpdater.exe is not among them.
        If Not PmsUpdaterPreflight.EnsureCurrent(Me) Then
            If Not IO.File.Exists(My.Application.Info.DirectoryPath & "\PmsValidator.exe") AndAlso
               Not IO.File.Exists(My.Application.Info.DirectoryPath & "\PmsAutoUpdateValidator.exe") AndAlso
               Not IO.File.Exists(My.Application.Info.DirectoryPath & "\PmsAutoUpdater.exe") Then
                MessageBox.Show("The updater could not be prepared. See AUPatch\PmsUpdaterPreflight.log for details.", "Software Update", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        End If

        ' Chooses the first existing updater in the order PmsUpdater, PmsValidator,
        ' PmsAutoUpdateValidator, PmsAutoUpdater. When none exists, it returns silently, before
        ' any file or service change.
        Dim firstUpdaterPath As String = "\PmsUpdater.exe"
        If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\PmsUpdater.exe") Then
            firstUpdaterPath = "\PmsUpdater.exe"
        Else
            If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\PmsValidator.exe") Then
                firstUpdaterPath = "\PmsValidator.exe"
            Else
                If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\PmsAutoUpdateValidator.exe") Then
                    firstUpdaterPath = "\PmsAutoUpdateValidator.exe"
                Else
                    If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\PmsAutoUpdater.exe") Then
                        firstUpdaterPath = "\PmsAutoUpdater.exe"
                    Else
                        Exit Sub
                    End If
                End If
            End If
        End If


        ' The AUPatch folder must exist before the state file is created in it.
        If Not IO.Directory.Exists(My.Application.Info.DirectoryPath & "\AUPatch") Then IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\AUPatch")

        ' CreateText overwrites, so the state file now holds just STOP. It stays that way unless a
        ' later branch rewrites it with START.
        fastr = File.CreateText(My.Application.Info.DirectoryPath & "\AUPatch\aucheckstate.dat")
        fastr.WriteLine("STOP")
        fastr.Close()

        ' The service is always uninstalled first, whatever the setting read below. A missing
        ' batch file is generated on the spot and then run the same way.
        If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\UnInstallService.bat") = True Then
            FileSPath = My.Application.Info.DirectoryPath & "\UnInstallService.bat"
            ' Shell with Wait=False starts the batch hidden and returns at once. The uninstall may
            ' therefore still be running when the install batch is launched.
            lc_Sh = VB.Shell(FileSPath, vbHide, False, -1)
        Else
            fastr = File.CreateText(My.Application.Info.DirectoryPath & "\UnInstallService.bat")
            fastr.WriteLine()
            fastr.WriteLine("@echo off")
            fastr.WriteLine("%WINDIR%\Microsoft.NET\Framework\v4.0.30319\InstallUtil /u %~dp0\WinServiceAUNet4.exe")
            fastr.Close()
            FileSPath = My.Application.Info.DirectoryPath & "\UnInstallService.bat"
            lc_Sh = VB.Shell(FileSPath, vbHide, False, -1)
        End If

        ' UCASE makes the key match regardless of stored case.
        Sql = "Select fieldvalue1 from parameter2 where UCASE(fieldname1)='ALLOWAUTOUPDATE'"
        ' A static cursor is used so that RecordCount reports the real row count. A forward-only
        ' cursor would give -1 and skip the enabled branch.
        rs.Open(Sql, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        Dim MyResult As String = String.Empty

        ' With a row present, its value decides. With no row, the else branch treats auto-update
        ' as enabled and creates the row.
        If Val(rs.RecordCount) > 0 Then
            ' A stored 0 exits here, leaving the service uninstalled and the state file at STOP.
            If rs.Fields("Fieldvalue1").Value = 0 Then Exit Sub

            If System.IO.File.Exists(My.Application.Info.DirectoryPath & firstUpdaterPath) = True Then

                ' The service is reinstalled and the state set to START only when a registration
                ' number exists. Without one, the state stays STOP, but the log line is still
                ' appended and the updater still launched.
                If LTrim(RTrim(asMdlXML.RegistrationNo)) <> "" Then

                    If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\InstallService.bat") = True Then
                        FileSPath = My.Application.Info.DirectoryPath & "\InstallService.bat"
                        lc_Sh = VB.Shell(FileSPath, vbHide, False, -1)
                        ' START overwrites the earlier STOP, so the file's first line reflects
                        ' whether the service was reinstalled.
                        fastr = File.CreateText(My.Application.Info.DirectoryPath & "\AUPatch\aucheckstate.dat")
                        fastr.WriteLine("START")
                        fastr.Close()
                    Else
                        fastr = File.CreateText(My.Application.Info.DirectoryPath & "\InstallService.bat")
                        fastr.WriteLine()
                        fastr.WriteLine("@echo off")
                        fastr.WriteLine("%WINDIR%\Microsoft.NET\Framework\v4.0.30319\InstallUtil /i %~dp0\\WinServiceAUNet4.exe")
                        fastr.Close()
                        FileSPath = My.Application.Info.DirectoryPath & "\InstallService.bat"
                        lc_Sh = VB.Shell(FileSPath, vbHide, False, -1)
                        fastr = File.CreateText(My.Application.Info.DirectoryPath & "\AUPatch\aucheckstate.dat")
                        fastr.WriteLine("START")
                        fastr.Close()
                    End If

                End If

                'folder path can be changed but would required to change the value of filepath in dll code

                Dim lstlogs As New List(Of String)
                ' Collects every non-null, non-empty field of the current Mytable1000 record
                ' except rdlog as "NAME : value". For example, fields Name="ABC", City="",
                ' rdlog="x" give just "NAME : ABC".
                For VarI = 0 To pms.Mytable1000.Fields.Count - 1
                    If Not IsDBNull(pms.Mytable1000.Fields(VarI).Value) Then
                        If pms.Mytable1000.Fields(VarI).Value.ToString <> String.Empty And pms.Mytable1000.Fields(VarI).Name.ToLower <> "rdlog" Then
                            lstlogs.Add(pms.Mytable1000.Fields(VarI).Name.ToUpper & " : " & pms.Mytable1000.Fields(VarI).Value)
                        End If
                    End If
                Next
                ' The licence entry is always last, so with the example above the joined line is
                ' "NAME : ABC|PMS|LIC NO : " followed by the registration number.
                lstlogs.Add("LIC NO : " & asMdlXML.RegistrationNo.ToString)
                Dim arrlogs As String() = lstlogs.ToArray

                fastr = File.AppendText(My.Application.Info.DirectoryPath & "\AUPatch\aucheckstate.dat")
                ' Appended after the STOP or START line, so the state file ends up with the state
                ' first and the summary second.
                fastr.WriteLine(String.Join("|PMS|", arrlogs))
                fastr.Close()
                ' Call log1 command for auto updation of software module wise with service windows.
                FileSPath = My.Application.Info.DirectoryPath & firstUpdaterPath
                ' The updater receives the same joined text as its argument that was just written
                ' to the state file.
                LaunchUpdaterExecutable(FileSPath, String.Join("|PMS|", arrlogs))
            End If
        Else
            ' First run with no setting stored: the flag is created as 1 and the same install, log
            ' and launch steps as the enabled branch follow.
            pms.G_Con.Execute("Insert into parameter2 (fieldname1,fieldvalue1)values('ALLOWAUTOUPDATE',1)")
            If System.IO.File.Exists(My.Application.Info.DirectoryPath & firstUpdaterPath) = True Then
                If LTrim(RTrim(asMdlXML.RegistrationNo)) <> "" Then
                    If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\InstallService.bat") = True Then
                        FileSPath = My.Application.Info.DirectoryPath & "\InstallService.bat"
                        lc_Sh = VB.Shell(FileSPath, vbHide, False, -1)
                        fastr = File.CreateText(My.Application.Info.DirectoryPath & "\AUPatch\aucheckstate.dat")
                        fastr.WriteLine("START")
                        fastr.Close()
                    Else
                        fastr = File.CreateText(My.Application.Info.DirectoryPath & "\InstallService.bat")
                        fastr.WriteLine()
                        fastr.WriteLine("@echo off")
                        fastr.WriteLine("%WINDIR%\Microsoft.NET\Framework\v4.0.30319\InstallUtil /i %~dp0\\WinServiceAUNet4.exe")
                        fastr.Close()
                        FileSPath = My.Application.Info.DirectoryPath & "\InstallService.bat"
                        lc_Sh = VB.Shell(FileSPath, vbHide, False, -1)
                        fastr = File.CreateText(My.Application.Info.DirectoryPath & "\AUPatch\aucheckstate.dat")
                        fastr.WriteLine("START")
                        fastr.Close()
                    End If
                End If

                Dim lstlogs As New List(Of String)
                For VarI = 0 To pms.Mytable1000.Fields.Count - 1
                    If Not IsDBNull(pms.Mytable1000.Fields(VarI).Value) Then
                        If pms.Mytable1000.Fields(VarI).Value.ToString <> String.Empty And pms.Mytable1000.Fields(VarI).Name.ToLower <> "rdlog" Then
                            lstlogs.Add(pms.Mytable1000.Fields(VarI).Name.ToUpper & " : " & pms.Mytable1000.Fields(VarI).Value)
                        End If
                    End If
                Next
                lstlogs.Add("LIC NO : " & asMdlXML.RegistrationNo.ToString)
                Dim arrlogs As String() = lstlogs.ToArray

                fastr = File.AppendText(My.Application.Info.DirectoryPath & "\AUPatch\aucheckstate.dat")
                fastr.WriteLine(String.Join("|PMS|", arrlogs))
                fastr.Close()

                FileSPath = My.Application.Info.DirectoryPath & firstUpdaterPath
                LaunchUpdaterExecutable(FileSPath, String.Join("|PMS|", arrlogs))
            End If
        End If

        fso = Nothing
        Exit Sub
        MsgBox(Err.Description, MsgBoxStyle.Information)
        Resume Next
    End Sub


#End Region
#Region "Awacs Support"
    Public Sub mnuAwacsEmilan_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuAwacsEmilan.Click
        ' GetIndex maps the clicked item of the menu control array to its position. Position 0
        ' does nothing and position 1 starts the patch program.
        Dim Index As Short = mnuAwacsEmilan.GetIndex(eventSender)
        If Index = 0 Then
        ElseIf Index = 1 Then
            AutoExport.dmOpenIMSPATCH_EXE()

        End If
    End Sub
#End Region
#End Region
#Region "mnu Master Events"
    Public Sub mnuchangegroup_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuchangegroup.Click
        Dim lintMsg As Integer
        On Error Resume Next

        ' The popup's return value drives the branches below: 2 opens the multi-utility form, 0
        ' just returns, and any other value continues to the group interchange utility.
        lintMsg = AS_LoadPopUp_081011(AS_enmPopUpOption.OptionNew, "Change Group", "Change Group", "&Old", "&New", False, False, 0, True, 0)

        ' The default form instance is shown as an MDI child, centred on screen.
        If lintMsg = 2 Then
            'New Group Ledeger
            FrmMultiUtility.MdiParent = Me
            FrmMultiUtility.StartPosition = FormStartPosition.CenterScreen
            FrmMultiUtility.Show()
        End If

        ' Both 2 and 0 end here, so only the remaining results reach the Utility form.
        If lintMsg = 2 Or lintMsg = 0 Then
            Exit Sub
        End If

        ' Menu_Renamed is assigned before the combo fill and the Utility form are called.
        Menu_Renamed = -3336

        Call UtilityComboAddInterChangeProductGroup()

        Utility.Show()
    End Sub

    Public Sub mnuconmaster_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuconmaster.Click

        On Error Resume Next

        ' Uses the default form instance, so repeated clicks reuse the same window rather than
        ' opening new ones.
        JK_FrmRecipeMasterJK.MdiParent = Me
        JK_FrmRecipeMasterJK.BringToFront()
        JK_FrmRecipeMasterJK.Show()
    End Sub


    Public Sub mnuChoiceMaster_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuChoiceMaster.Click
        On Error Resume Next
        ' A new library object replaces the one in the shared pmslol field on every click. The
        ' shared connection, login operator and this window's handle are passed as an integer so
        ' the entry screen can attach to the main window.
        pmslol = New PmsLoyaltyProNet4.Main
        pmslol.ShowChoiceMasterEntry(pms.G_Con, pms.LoginOperator, CInt(Me.Handle))
    End Sub
    Public Sub mnuCardTypeMaster_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuCardTypeMaster.Click
        On Error Resume Next
        ' Same pattern as the choice master handler, opening the card type entry screen instead.
        pmslol = New PmsLoyaltyProNet4.Main
        pmslol.ShowCardTypeEntry(pms.G_Con, pms.LoginOperator, CInt(Me.Handle))
    End Sub
#End Region
End Class
