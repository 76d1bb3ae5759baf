' Startup and menu work for the MDI parent form. Backup settings are read from backupinfo, or a
' default row is written when none exists, and then passed to the auto-backup service
' configuration file and the per-day backup. The form also checks for the utility executable and
' builds its SMS or mail argument string, and loads the operator's party restriction. The Shown
' handler attaches the auto-backup UI coordinator, and the menu handlers open product and party
' forms as MDI children. BackgroundWorker1 opens the database off the UI thread, then either
' starts BackgroundWorker2 or enables Timer8. Most methods use On Error Resume Next, so a failing
' step is skipped and the next one runs.
Imports ADODB
Imports System.Reflection
Imports Microsoft.Office.Interop
Imports DAO = Microsoft.Office.Interop.Access.Dao
Imports System.Math
Imports System.IO
Imports System.Data.OleDb
Imports PmsDiagnosticsDebug.Diagnostics
Imports Newtonsoft.Json
Imports System.Security.Cryptography
Imports System.Net.Http
Imports System.ComponentModel

Partial Class MDIFormNew
    Inherits System.Windows.Forms.Form

    Public WithEvents Timer8 As System.Windows.Forms.Timer
    Public WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Public WithEvents BackgroundWorker2 As System.ComponentModel.BackgroundWorker

    ''' <summary>
    ''' Reads the first backupinfo row and applies the before-opening reminder. It then builds the
    ''' service strings and writes the service configuration before running the per-day backup.
    ''' Because of On Error Resume Next, any failing query or write is skipped and the method keeps
    ''' going with whatever values it already holds.
    ''' </summary>
    Sub pmsStartRTBackup()
        On Error Resume Next
        Dim iauto As Object
        Dim CheckRealTimeBackup As Boolean
        Dim TotalFile As Integer
        Dim RealTime As Integer
        Dim Query As String
        Dim Query2 As String
        Dim rs As ADODB.Recordset
        Dim backupFileName As String
        Dim con As OleDbConnection
        Dim ConStr As String
        Dim cmd As OleDbCommand
        Dim dTable As DataTable
        Dim Autobackuppath As String

        Dim StartPmsCloud As Boolean
        Dim CloudStartTime As Integer

        ' The same connection string is used for both SELECTs and for the default INSERT.
        ConStr = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & WArea & "\pms.accdb;Jet OLEDB:Database Password=" & D_pwd & ";"

        Query = "SELECT TOP 1 beforeopening, whileclosing, emergencybackup, backuppath, backupreminderdays, CheckRealTimeBackup, TotalFile, RealTime, StartPmsCloud, CloudStartTime, UseAlterPath, Alterbackuppath, Autobackuppath FROM backupinfo"
        dTable = pmsFillDataTable(Query, ConStr)
        If dTable.Rows.Count > 0 Then
            Dim dRow As DataRow
            dRow = dTable.Rows(0)
            CheckRealTimeBackup = CBool(dRow("CheckRealTimeBackup"))
            Autobackuppath = dRow("Autobackuppath").ToString

            TotalFile = Val(dRow("TotalFile"))
            ' The second argument is the default given to ParseBackupTimeMinutes: 60 for the
            ' real-time interval and 0 for the cloud start time.
            RealTime = ParseBackupTimeMinutes(dRow("RealTime"), 60)

            StartPmsCloud = CBool(dRow("StartPmsCloud"))
            CloudStartTime = ParseBackupTimeMinutes(dRow("CloudStartTime"), 0)

            ' If the user answers Yes to the reminder, the backup dialog opens and the method
            ' returns at once. The service configuration and per-day backup are then not refreshed
            ' on this run.
            If dRow("beforeopening") = True Then
                iauto = JK_ReminderMsg(1)
                If iauto = MsgBoxResult.Yes Then
                    ShowBackupDialogSafe()
                    Exit Sub
                End If
            End If
        Else
            ' OleDb binds "?" placeholders by position, so the two AddWithValue calls must stay in
            ' the same order as backuppath and Autobackuppath in the column list.
            Query = "INSERT INTO backupinfo (sno, CheckRealTimeBackup, TotalFile, RealTime, backupreminderdays, backuppath, Autobackuppath) VALUES (1, True, 15, '01:00', 1, ?, ?)"
            con = New OleDbConnection(ConStr)
            cmd = New OleDbCommand(Query, con)
            cmd.Parameters.AddWithValue("@backuppath", My.Application.Info.DirectoryPath & "\BackUp")
            cmd.Parameters.AddWithValue("@Autobackuppath", My.Application.Info.DirectoryPath & "\AutoBackUp")
            cmd.Connection.Open()
            cmd.ExecuteNonQuery()
            cmd.Connection.Close()
            ' These locals copy the seeded row so the rest of the method runs as if the row had
            ' been read. StartPmsCloud keeps its default of False and CloudStartTime keeps 0.
            CheckRealTimeBackup = True
            TotalFile = 15
            RealTime = 60
            Autobackuppath = My.Application.Info.DirectoryPath & "\AutoBackUp"
            MsgBox("Default Backup Settings Applied:" & vbCrLf &
                   "Backup Path: " & My.Application.Info.DirectoryPath & "\BackUp" & vbCrLf &
                   "Backup Reminder: 1 Day" & vbCrLf &
                   "Auto Backup Every 60 Minutes" & vbCrLf &
                   "Max Files: 15", MsgBoxStyle.Information)
        End If

        Query = "SELECT datafile FROM master WHERE DefaultCompany = True"
        dTable = pmsFillDataTable(Query, ConStr)

        If dTable.Rows.Count > 0 Then
            ' The datafile value is joined straight onto the application directory with no
            ' separator added.
            backupFileName = My.Application.Info.DirectoryPath & "" & dTable.Rows(0)("datafile").ToString
        Else
            ' With no default company, the name comes from connection property index 7, lowercased
            ' and with ".accdb" removed.
            backupFileName = Replace(LCase(pms.G_Con.Properties(7).Value), ".accdb", "")
        End If

        ' A blank or whitespace-only setting falls back to the AutoBackUp folder under the
        ' application directory.
        If Trim(Autobackuppath) = "" Then Autobackuppath = My.Application.Info.DirectoryPath & "\AutoBackUp"

        Dim autobackupdetails As String
        Dim serviceQueue As String
        Dim serviceLocationPath As String
        Dim serviceQueueDetail As String

        autobackupdetails = My.Application.Info.AssemblyName & "||" & RegistrationNo & "||" & CheckRealTimeBackup & "||" & TotalFile & "||" & RealTime & "||" & backupFileName & "||" & StartPmsCloud & "||" & CloudStartTime & "||" & Autobackuppath

        ' Fields are joined with "|PMS|". With the defaults this gives e.g.
        ' "App|PMS|60|PMS|15|PMS|<fileName>|PMS|<dir>\AutoBackUp|PMS|True".
        serviceQueue = My.Application.Info.AssemblyName & "|PMS|" & RealTime.ToString & "|PMS|" & TotalFile.ToString & "|PMS|" & fileName & "|PMS|" & Autobackuppath & "|PMS|" & CheckRealTimeBackup.ToString

        serviceLocationPath = Application.StartupPath & "\AutoBackupServiceLocation.txt"
        ' Uses the same layout as serviceQueue but leaves out the file name and backup path.
        serviceQueueDetail = My.Application.Info.AssemblyName & "|PMS|" & RealTime.ToString & "|PMS|" & TotalFile.ToString & "|PMS|" & CheckRealTimeBackup.ToString

        Call AutoBackupServiceConfigurationFile.Update(serviceLocationPath, serviceQueueDetail, serviceQueue)


        ' Keeps at most TotalFile per-day copies under WArea\PerDayBackUp, using the same limit as
        ' the auto backup.
        Call perDayBackup(fileName, TotalFile, WArea & "\PerDayBackUp")


    End Sub

    ''' <summary>
    ''' Returns the number of lines in the file. An empty file gives 0, and any read error (missing
    ''' file, access denied) also gives 0.
    ''' </summary>
    Public Shared Function ReturNoOfLine(Filename As String) As Integer
        ReturNoOfLine = 0
        Try
            ReturNoOfLine = Val(File.ReadAllLines(Filename).Length.ToString)
        Catch ex As Exception
            ReturNoOfLine = 0
        End Try
    End Function

    ''' <summary>
    ''' Does nothing beyond clearing smsUtilityWindowId unless pmsUtility.exe sits in the
    ''' application directory. Otherwise it reads the mailsms settings and builds the utility
    ''' argument string, using "::" between settings and "|PMS|" between sections.
    ''' </summary>
    Sub pmsOpenSMSUtility()

        ' All three flag resets on this line are inside the single-line If. An unregistered copy
        ' therefore never reaches the SMS or mail branches.
        If RegistrationNo = "" Then UseMAIL = False : UseSMS = False : UseIEMAIL = False

        Dim EnCloudver As Boolean
        Dim oFS As Object
        Dim R1 As Recordset
        Dim SMSsettingpath As String
        Dim GPRSPORT As String
        Dim EMAILID As String
        Dim IEMAILID As String
        Dim smsutlitymsg As String
        Dim rowCount As Int16


        EnCloudver = False

        oFS = CreateObject("Scripting.FileSystemObject")

        If oFS.FileExists(My.Application.Info.DirectoryPath & "\pmsUtility.exe") = True Then
            EnCloudver = True
        End If
        oFS = Nothing

        If EnCloudver = False Then
            smsUtilityWindowId = 0
            Exit Sub
        End If

        ' SMS takes precedence. The mail branch is used only when UseSMS is False and mail or
        ' internal mail is on.
        If UseSMS = True Then

            SMSsettingpath = ""
            Dim R2 As DAO.Recordset = pms.Db.OpenRecordset("select *  from mailsms", DAO.RecordsetTypeEnum.dbOpenDynaset)
            rowCount = R2.RecordCount
            ' When mailsms has no rows, smsurl stays empty.
            If rowCount > 0 Then
                If IsDBNull(R2.Fields("smsurl").Value) Then
                Else
                    SMSsettingpath = R2.Fields("smsurl").Value
                End If
            End If
            ' Seven values are joined with "::". A null AuthoriseNoReplyMail becomes 0, but
            ' SENDFOOTER is used as stored.
            GPRSPORT = R2.Fields("Email_Id").Value & "::" & R2.Fields("Password").Value & "::" & R2.Fields("SMTP_Server").Value & "::" & R2.Fields("SMTPPort").Value & "::" & R2.Fields("SSL").Value & "::" & R2.Fields("SENDFOOTER").Value & "::" & IIf(IsDBNull(R2.Fields("AuthoriseNoReplyMail").Value), 0, R2.Fields("AuthoriseNoReplyMail").Value)
            smsutlitymsg = My.Application.Info.DirectoryPath & "\pmsUtility.exe >>SMS|PMS|" & RegistrationNo & "|PMS|" & Mytable1000.Fields("NAME").Value & "|PMS|" & LoginOperator & "|PMS|" & SMSsettingpath & "|PMS|" & GPRSPORT


            asWriteLogForPmsUtility("OPENED PMSUTILITY EXE", False)
            R2.Close()

            Me.Activate()

        ElseIf RegistrationNo <> "" Then
            If UseMAIL = True Or UseIEMAIL = True Then
                SMSsettingpath = ""
                Dim R2 As DAO.Recordset = pms.Db.OpenRecordset("select *  from mailsms", DAO.RecordsetTypeEnum.dbOpenDynaset)
                rowCount = R2.RecordCount
                If rowCount > 0 Then
                    If IsDBNull(R2.Fields("smsurl").Value) Then
                    Else
                        SMSsettingpath = R2.Fields("smsurl").Value
                    End If
                End If
                ' Unlike the SMS branch, this one also turns a null SENDFOOTER into 0.
                EMAILID = R2.Fields("Email_Id").Value & "::" & R2.Fields("Password").Value & "::" & R2.Fields("SMTP_Server").Value & "::" & R2.Fields("SMTPPort").Value & "::" & R2.Fields("SSL").Value & "::" & CStr(IIf(IsDBNull(R2.Fields("SENDFOOTER").Value), 0, R2.Fields("SENDFOOTER").Value)) & "::" & IIf(IsDBNull(R2.Fields("AuthoriseNoReplyMail").Value), 0, R2.Fields("AuthoriseNoReplyMail").Value)
                smsutlitymsg = My.Application.Info.DirectoryPath & "\pmsUtility.exe >>SMS|PMS|" & RegistrationNo & "|PMS|" & Mytable1000.Fields("NAME").Value & "|PMS|" & LoginOperator & "|PMS|" & SMSsettingpath & "|PMS|" & EMAILID
                R2.Close()

                Me.Activate()
            Else
                smsUtilityWindowId = 0
                Me.Activate()
            End If
        Else
            smsUtilityWindowId = 0
            Me.Activate()
        End If
    End Sub

    ''' <summary>
    ''' Loads the comma-separated party list allowed for the logged-in operator from PARAMETER2. The
    ''' count is a flag, not a real count: "12,15,20" gives 2, "12" gives 1, and a missing or empty
    ''' value gives 0.
    ''' </summary>
    Sub pmsoperatorwisepartyselection()
        On Error Resume Next
        Dim ASQREY As String
        Dim ARST As Recordset
        Dim PartyIdString As String = ""
        ASQREY = "SELECT * FROM PARAMETER2 WHERE UCASE(FIELDNAME1)='OPRPARTY' AND FIELDVALUE1=" & LoginPcode()
        ARST = New Recordset
        ' Cursor type 3 opens a static ADO cursor, so RecordCount returns the real row count.
        ARST.Open(ASQREY, G_Con, 3, -1)
        ' These are reset first so a missing row leaves no restriction from a previous login.
        asOperatorWisePartyForSaleTOUTPack = ""
        asOperatorWisePartyForSaleTOUTPackCount = 0
        If ARST.RecordCount > 0 Then
            PartyIdString = IIf(IsDBNull(ARST.Fields("filedvalue2").Value), "", ARST.Fields("filedvalue2").Value)
            If PartyIdString = "" Then
            Else
                asOperatorWisePartyForSaleTOUTPack = PartyIdString

                If InStr(PartyIdString, ",") > 0 Then
                    asOperatorWisePartyForSaleTOUTPackCount = 2
                Else
                    asOperatorWisePartyForSaleTOUTPackCount = 1
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The coordinator gets the start, stop and dialog routines as callbacks. Shown-time
    ''' finalization runs here only if startup loading has already finished.
    ''' </summary>
    Private Sub MDIForm1_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        On Error Resume Next


        RefreshMdiClientSurface()
        AutoBackupServiceUiCoordinator.Attach(Me, Application.StartupPath, AddressOf StartAutoBackupService, AddressOf StopAutoBackupService, AddressOf ShowBackupDialogSafe)

        If startupLoadCompleted Then
            Me.FinalizeShownStartup()
        End If

    End Sub

    Private Sub mnuPrivilageSettings_Click(sender As Object, e As EventArgs)
        On Error Resume Next
        pmslol = New PmsLoyaltyProNet4.Main
        pmslol.ShowLoyaltySettingEntry(G_Con, LoginOperator, Me)
        ' Clears the loyalty state held by the sale dispatcher after the settings entry is called,
        ' so the sale side does not keep the old settings.
        SaleLoyaltyDispatcher.InvalidateClientLoyaltyState()
    End Sub

    Private Sub mnuPrivilageSummery_Click(sender As Object, e As EventArgs)
        On Error Resume Next
        pmslol = New PmsLoyaltyProNet4.Main
        pmslol.ShowSummeryOfLoyaltyParty(G_Con)

    End Sub

    Private Sub mnuprd_Click(sender As Object, e As EventArgs) Handles mnuprdent.Click

        On Error Resume Next
        pmsCreateLogFile("productopening", "PRODUCT OPENING START", 1)
        ' Menu4 must be set before ProductLoad; the log lines on either side trace this sequence.
        Menu4 = 501
        pmsCreateLogFile("productopening", "MENU4 SETED WITH VALUE " & Menu4, 0)
        Dim f4 As New Form4
        f4.BringToFront()
        f4.MdiParent = Me

        ProductLoad(f4, 0)
        pmsCreateLogFile("productopening", "FUNCTION PRODUCTLOAD() COMPLETED AS MDIMENU CLICK", 0)

    End Sub

    Public Sub mnupartyent_Click(sender As Object, e As EventArgs) Handles mnupartyent.Click
        On Error Resume Next
        Menu16 = 701

        ' In multi-window mode each click creates a new party form. Otherwise the one default
        ' Form16 instance is reused and brought forward.
        If UseMultiWindow = True Then
            Dim f6 As New Form16
            f6.BringToFront()
            f6.MdiParent = Me
            PartyLoad(f6)
        Else
            Form16.BringToFront()
            Form16.MdiParent = Me
            PartyLoad(Form16)
        End If
    End Sub

    Private Sub Timer8_Tick(sender As Object, e As EventArgs) Handles Timer8.Tick
        On Error Resume Next
        ' Acts as a one-shot: the timer turns itself off on its first tick.
        Timer8.Enabled = False
    End Sub

    Private Sub BackgroundWorker1_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        On Error Resume Next

        ' When cancellation has been requested, the result is marked cancelled and progress 0 is
        ' reported instead of opening the database.
        If Me.BackgroundWorker1.CancellationPending Then
            e.Cancel = True
            Me.BackgroundWorker1.ReportProgress(0)
        Else
            Call pms.Dbopen(0)
        End If
    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        On Error Resume Next

        If e.Cancelled = True Then
        Else
            ' After a successful open, a database name hands off to BackgroundWorker2. With no
            ' name, Timer8 is enabled instead; a cancelled run does neither.
            If Not IsNothing(pms.Db.Name) Then
                Me.BackgroundWorker2.RunWorkerAsync()
            Else
                Me.Timer8.Enabled = True
            End If
        End If

    End Sub
End Class
