' Code behind the MDI main form that re-enables menus, prepares an employee-service database, sets
' up the scrolling marquee and configures automatic backups at startup. pmsStartRTBackup drives
' the backup path: it reads or creates the backupinfo row in pms.accdb, finds the default
' company's data file in master, then writes the settings to jkparm and to a service configuration
' file and runs a per-day backup. ParseBackupTimeMinutes turns stored "HH:MM" settings into
' minutes for it. ShowBackupDialogSafe moves the backup dialog onto the form's thread. The public
' routines use On Error Resume Next, so a failing step is skipped rather than stopping the
' routine.
Imports System.IO
Imports Dao = Microsoft.Office.Interop.Access.Dao

Partial Friend Class MDIFormOld
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Walks every MenuStrip among the form's direct controls and sets Enabled and Visible on each
    ''' top-level item and on nested items down to six levels below it; deeper items are left as
    ''' they are. Items that are not ToolStripMenuItem, such as separators, raise errors that On
    ''' Error Resume Next skips. The function returns no value.
    ''' </summary>
    Function JKRefreshMenu()
        On Error Resume Next
        Dim col As Control
        For Each col In Controls
            If TypeOf col Is MenuStrip Then
                Dim mymenu As MenuStrip
                mymenu = col
                Dim mymenu1 As ToolStripMenuItem
                Dim i, j, k, l, m, n
                For Each mymenu1 In mymenu.Items
                    mymenu1.Enabled = True
                    mymenu1.Visible = True
                    For Each i In mymenu1.DropDownItems
                        Dim Menu1 As ToolStripMenuItem
                        Menu1 = i
                        Menu1.Enabled = True
                        Menu1.Visible = True
                        For Each j In i.DropDownItems
                            Dim Menu As ToolStripMenuItem
                            Menu = j
                            Menu.Enabled = True
                            Menu.Visible = True
                            For Each k In j.DropDownItems
                                Dim Menu2 As ToolStripMenuItem
                                Menu2 = k
                                Menu2.Enabled = True
                                Menu2.Visible = True
                                For Each l In k.DropDownItems
                                    Dim Menu3 As ToolStripMenuItem
                                    Menu3 = l
                                    Menu3.Enabled = True
                                    Menu3.Visible = True
                                    For Each m In l.DropDownItems
                                        Dim Menu4 As ToolStripMenuItem
                                        Menu4 = m
                                        Menu4.Enabled = True
                                        Menu4.Visible = True
                                        For Each n In m.DropDownItems
                                            Dim Menu5 As ToolStripMenuItem
                                            Menu5 = n
                                            Menu5.Enabled = True
                                            Menu5.Visible = True
                                        Next
                                    Next
                                Next
                            Next
                        Next
                    Next
                Next
            End If
        Next
    End Function
    ''' <summary>
    ''' Runs only while the employee-service menu item is both visible and enabled.
    ''' </summary>
    Sub EmpServiceSettings()
        On Error Resume Next

        If (mnuempservice.Visible = True And mnuempservice.Enabled = True) Then

            Dim mdbfile As Boolean
            mdbfile = False
            Dim Ws, ws1, p, p1
            Ws = pms.fileName
            ' Scans backwards for the last backslash so that p1 holds just the file name part of
            ' pms.fileName.
            For p = Len(Ws) To 1 Step -1
                If (Mid(Ws, p, 1) = "\") Then
                    p1 = Mid(Ws, p + 1)
                    Exit For
                End If
            Next
            Dim a As Object
            Dim n1 As Object
            Dim p5 As Object
            ' Drops the first three characters of the name. For a file name "pms123", p5 is "123"
            ' and n1 becomes WArea & "\emp123"; LTrim removes the leading space that Str puts
            ' before a non-negative number.
            p5 = Mid(p1, 4)
            n1 = WArea & "\emp" & LTrim(Str(p5))
            ws1 = CStr(n1)
            ' When the emp database file does not exist, the routine returns here without setting
            ' ADOStrcnn2.
            If (Dir(n1 + ".accdb") = "") Then
                a = 0
                mdbfile = True
                If (a = 0) Then Exit Sub
            End If
            ADOStrcnn2 = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" + n1 + ".accdb" & ";Persist Security Info=False;Jet OLEDB:Database Password=" & D_pwd
            ' Opens the emp database through DAO with the same password and adds one company row,
            ' copying the header fields one by one from the current Mytable1000 record.
            If (mdbfile = True) Then
                DAODBEngine_definst = New Dao.DBEngine
                Dim Mydatabase As Dao.Database, Myrecordset As Dao.Recordset
                Mydatabase = DAODBEngine_definst.Workspaces(0).OpenDatabase(n1 + ".accdb", False, False, ";pwd=" & D_pwd)
                Myrecordset = Mydatabase.OpenRecordset("company", Dao.RecordsetTypeEnum.dbOpenTable)
                Myrecordset.AddNew()
                Myrecordset.Fields("name").Value = Mytable1000.Fields("name").Value
                Myrecordset.Fields("yearfrom").Value = Mytable1000.Fields("yearfrom").Value
                Myrecordset.Fields("yearto").Value = Mytable1000.Fields("yearto").Value
                Myrecordset.Fields("companyinfo").Value = Mytable1000.Fields("companyinfo").Value
                Myrecordset.Fields("address1").Value = Mytable1000.Fields("address1").Value
                Myrecordset.Fields("address2").Value = Mytable1000.Fields("address2").Value
                Myrecordset.Fields("city").Value = Mytable1000.Fields("city").Value
                Myrecordset.Fields("state").Value = Mytable1000.Fields("state").Value
                Myrecordset.Fields("pincode").Value = Mytable1000.Fields("pincode").Value
                Myrecordset.Fields("phone1").Value = Mytable1000.Fields("phone1").Value
                Myrecordset.Fields("phone2").Value = Mytable1000.Fields("phone2").Value
                Myrecordset.Fields("phone3").Value = Mytable1000.Fields("phone3").Value
                Myrecordset.Fields("faxno").Value = Mytable1000.Fields("faxno").Value
                Myrecordset.Fields("email").Value = Mytable1000.Fields("email").Value
                Myrecordset.Fields("website").Value = Mytable1000.Fields("website").Value
                Myrecordset.Fields("nature").Value = Mytable1000.Fields("nature").Value
                Myrecordset.Update(1, False)
                Myrecordset.Close()
                Mydatabase.Close()
            End If
        Else
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Does nothing unless Mytable328's scrollexpiry flag is True. Otherwise it starts the marquee
    ''' with the current connection string and operator and renders it into WebBrowser1.
    ''' </summary>
    Public Sub pmsCallMarquee()
        On Error Resume Next
        If (Mytable328.Fields("scrollexpiry").Value = True) Then
            pmsmarquee.Main(G_Con.ConnectionString, LoginOperator)
            pmsmarquee.RefreshMarquee(WebBrowser1)
            Dim i As Short
            ' Scroll modes 1 to 5 each check one utility menu item. Any other value checks
            ' nothing, and no item is unchecked here, so earlier checks remain.
            i = pmsmarquee.GetScrollData
            If (Val(i) = 1) Then
                mnuutlscrollexp.Checked = True
            Else
                If (Val(i) = 2) Then
                    mnuutlscrollsout.Checked = True
                Else
                    If (Val(i) = 3) Then
                        mnuutlscrollpout.Checked = True
                    Else
                        If (Val(i) = 4) Then
                            mnuutlscrollshortlist.Checked = True
                        Else
                            If (Val(i) = 5) Then
                                mnuimpdate.Checked = True
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns at once when the form is disposed. A call from another thread, or from a thread that
    ''' is not STA, is passed to the form's thread with Invoke, where it re-enters this method and
    ''' shows kfrmnewbackup modally, owned by the form.
    ''' </summary>
    Private Sub ShowBackupDialogSafe()
        If Me.IsDisposed Then Exit Sub

        If Me.InvokeRequired OrElse Threading.Thread.CurrentThread.GetApartmentState() <> Threading.ApartmentState.STA Then
            Me.Invoke(New MethodInvoker(AddressOf ShowBackupDialogSafe))
        Else
            kfrmnewbackup.ShowDialog(Me)
        End If
    End Sub

    ''' <summary>
    ''' Converts an "H:MM" value to total minutes. Nothing, DBNull, a missing colon, non-numeric
    ''' parts, negative numbers or minutes above 59 give fallbackMinutes. For example "01:30" gives
    ''' 90, "2:75" gives the fallback, and "01:30:00" gives 90 because parts after the second are
    ''' ignored. Hours have no upper limit.
    ''' </summary>
    Private Function ParseBackupTimeMinutes(value As Object, fallbackMinutes As Integer) As Integer
        Dim backupTime As String = If(value Is Nothing OrElse Convert.IsDBNull(value), String.Empty, Convert.ToString(value)).Trim()
        Dim parts As String() = backupTime.Split(":"c)

        If parts.Length < 2 Then
            Return fallbackMinutes
        End If

        Dim hours As Integer
        Dim minutes As Integer

        If Integer.TryParse(parts(0).Trim(), hours) AndAlso _
           Integer.TryParse(parts(1).Trim(), minutes) AndAlso _
           hours >= 0 AndAlso minutes >= 0 AndAlso minutes <= 59 Then
            Return (hours * 60) + minutes
        End If

        Return fallbackMinutes
    End Function

    Public Sub pmsStartRTBackup()
        On Error Resume Next

        Dim BackupExpiry As Object
        Dim kBackupExpiry As Boolean
        Dim BackUpupto As Integer
        Dim RealTimeBackup As Integer
        Dim CurBackupPath As String = String.Empty
        Dim sngparts() As String
        Dim CloudShowHideBackup As Boolean
        Dim CloudBackupTime As Integer
        Dim CurAutoBackupPath As String = String.Empty
        ' Needs DAODBEngine_definst to exist already. pms.accdb is opened under WArea with the
        ' shared database password.
        Dim DAODB As Dao.Database = DAODBEngine_definst.Workspaces(0).OpenDatabase(WArea & "\pms.accdb", False, False, ";pwd=" & D_pwd)
        Dim backuprs As Dao.Recordset = DAODB.OpenRecordset("select top 1 beforeopening,whileclosing,emergencybackup,backuppath,backupreminderdays,CheckRealTimeBackup,TotalFile,RealTime,StartPmsCloud,CloudStartTime,UseAlterPath,Alterbackuppath,Autobackuppath from backupinfo", Dao.RecordsetTypeEnum.dbOpenDynaset)
        backuprs.Index = "backupinfo1"

        ' When a backupinfo row exists, settings come from the last row. A malformed RealTime
        ' falls back to 60 minutes and a malformed CloudStartTime to 0.
        If backuprs.RecordCount > 0 Then

            backuprs.MoveLast()
            kBackupExpiry = CBool(backuprs.Fields("CheckRealTimeBackup").Value)
            CurAutoBackupPath = CStr(backuprs.Fields("Autobackuppath").Value)
            BackUpupto = CInt(Val(backuprs.Fields("TotalFile").Value))

            RealTimeBackup = ParseBackupTimeMinutes(backuprs.Fields("RealTime").Value, 60)

            CloudShowHideBackup = CBool(backuprs.Fields("StartPmsCloud").Value)
            CloudBackupTime = ParseBackupTimeMinutes(backuprs.Fields("CloudStartTime").Value, 0)

            ' With the before-opening reminder set, a reminder result of 6 shows the backup dialog
            ' and ends the routine early. The configuration file update and the per-day backup are
            ' then skipped.
            If (backuprs.Fields("beforeopening").Value = True) Then
                BackupExpiry = KFullBackup.JK_ReminderMsg(1)
                If (BackupExpiry = 6) Then
                    ShowBackupDialogSafe()
                    backuprs.Close()
                    DAODB.Close()
                    Exit Sub
                End If
            End If
        Else
            ' An empty table gets a default row: sno 1, real-time backup on, 15 files kept,
            ' "01:00" (1*60+0 = 60 minutes), a 1-day reminder, and BackUp and AutoBackup folders
            ' under the application directory. The message repeats these defaults to the user.
            backuprs.AddNew()
            backuprs.Fields("sno").Value = 1
            backuprs.Fields("CheckRealTimeBackup").Value = True
            kBackupExpiry = True
            backuprs.Fields("TotalFile").Value = 15
            BackUpupto = 15
            backuprs.Fields("RealTime").Value = "01:00"
            sngparts = Split("01:00", ":")
            RealTimeBackup = Val(sngparts(0)) * 60 + Val(sngparts(1))
            backuprs.Fields("backupreminderdays").Value = 1

            backuprs.Fields("backuppath").Value = IO.Path.Combine(My.Application.Info.DirectoryPath, "BackUp")
            backuprs.Fields("Autobackuppath").Value = IO.Path.Combine(My.Application.Info.DirectoryPath, "AutoBackup")
            backuprs.Update(1, False)
            MsgBox("Default Back Up Path :-" + vbCrLf + My.Application.Info.DirectoryPath & "\BackUp" + vbCrLf + "No of Days For Backup Reminder :- 1" + vbCrLf + "Default Auto Back Up Setting " + vbCrLf + "Real Time In :- 60 Minute" + vbCrLf + "Upto File :- 15", MsgBoxStyle.Information)
        End If

        backuprs.Close()

        ' Takes the datafile of the first master row flagged DefaultCompany and joins it to the
        ' application directory. The loop ends at EOF when no row is flagged.
        backuprs = DAODB.OpenRecordset("master", Dao.RecordsetTypeEnum.dbOpenTable)

        If (backuprs.RecordCount > 0) Then
            Do While backuprs.EOF = False
                If (backuprs.Fields("DefaultCompany").Value = True) Then
                    CurBackupPath = IO.Path.Combine(My.Application.Info.DirectoryPath, CStr(backuprs.Fields("datafile").Value))
                    Exit Do
                End If
                backuprs.MoveNext()
            Loop
        End If

        backuprs.Close()
        DAODB.Close()

        ' With no default company found, the path comes from connection property 7, lowercased and
        ' with ".accdb" removed.
        If (CurBackupPath = "") Then
            CurBackupPath = LCase(G_Con.Properties().Item(7).Value)
            CurBackupPath = Replace(CurBackupPath, ".accdb", "")
        End If

        ' An empty stored auto-backup path falls back to the AutoBackup folder under the
        ' application directory.
        If String.IsNullOrWhiteSpace(CurAutoBackupPath) Then
            CurAutoBackupPath = IO.Path.Combine(My.Application.Info.DirectoryPath, "AutoBackup")
        End If

        ' jkparm holds nine values separated by "||", in this fixed order: assembly name,
        ' registration number, real-time flag, file count, minutes, data path, cloud flag, cloud
        ' minutes and auto-backup path.
        jkparm = String.Format("{0}||{1}||{2}||{3}||{4}||{5}||{6}||{7}||{8}", My.Application.Info.AssemblyName, RegistrationNo, kBackupExpiry, BackUpupto, RealTimeBackup, CurBackupPath, CloudShowHideBackup, CloudBackupTime, CurAutoBackupPath)

        ' Both strings use "|PMS|" as the separator. With the defaults, ksaveparam reads
        ' "<assembly>|PMS|60|PMS|15|PMS|True". cloudParams also carries fileName and the
        ' auto-backup path. Both go to AutoBackupServiceLocation.txt in the startup folder.
        Dim cloudParams = String.Format("{0}|PMS|{1}|PMS|{2}|PMS|{3}|PMS|{4}|PMS|{5}", My.Application.Info.AssemblyName, RealTimeBackup, BackUpupto, fileName, CurAutoBackupPath, kBackupExpiry)
        Dim AutoBackupConfigfilepath As String = IO.Path.Combine(Application.StartupPath, "AutoBackupServiceLocation.txt")
        Dim ksaveparam As String = String.Format("{0}|PMS|{1}|PMS|{2}|PMS|{3}", My.Application.Info.AssemblyName, RealTimeBackup, BackUpupto, kBackupExpiry)
        AutoBackupServiceConfigurationFile.Update(AutoBackupConfigfilepath, ksaveparam, cloudParams)

        ' Runs the per-day backup of fileName into WArea\PerDayBackUp, passing the same file count
        ' limit.
        Call perDayBackup(fileName, BackUpupto, IO.Path.Combine(WArea, "PerDayBackUp"))
    End Sub

    ''' <summary>
    ''' Counts the lines of a file by reading all of them into memory. A missing or unreadable file
    ''' yields 0 instead of an exception, and so does an empty file.
    ''' </summary>
    Public Shared Function ReturNoOfLine(ByVal Filename As String) As Integer
        Dim kNoofLine As Integer = 0
        Try
            kNoofLine = Val(File.ReadAllLines(Filename).Length.ToString)
        Catch ex As Exception
            kNoofLine = 0
        End Try
        Return kNoofLine
    End Function

End Class
