' Holds menu, timer and worker handlers for the MDI main form. Invoice Re-Arrange reads table
' names from an archive Access file through DAO, empties the same-named tables over the
' pms.ADOStrcnn3 connection, then empties [xxx] over pms.ADOStrcnn and clears pmsSaleInvMaxNo. The
' auto-backup handlers find the Windows service by name with GetAutoBackupService and run install
' or uninstall batch files elevated through StartProcessAsAdministrator, polling until the service
' appears or disappears. Other handlers open child forms, report the session on a timer, start a
' local updater in the background and copy the main database to a daily snapshot.
Imports Microsoft.Office.Interop

Partial Class MDIFormOld
    Inherits System.Windows.Forms.Form

    Private Sub InvoiceRearrange_Click(sender As Object, e As EventArgs) Handles InvoiceReArrange.Click
        If JK_CanRunServerDatabaseMaintenance("Invoice Re-Arrange", True) = False Then Return
        Dim LngOptionNo As Integer
        ' The pop-up returns the chosen option; 2 opens FrmMultiUtility instead, and both 2 and 0
        ' leave the handler, so only other values reach the delete steps below.
        LngOptionNo = AS_LoadPopUp_081011(AS_enmPopUpOption.OptionNew, "Invoice Re-Arrange", "Invoice Re-Arrange", "&Old", "&New", False, False, 0, True, 0)
        If LngOptionNo = 2 Then
            With FrmMultiUtility
                .MdiParent = Me
                .StartPosition = FormStartPosition.CenterScreen
                .Show()
            End With
        End If
        If LngOptionNo = 2 Or LngOptionNo = 0 Then Exit Sub
        Dim WArchiveFileName As String = String.Empty, WPrevFileName As String = String.Empty
        Dim PrnDB As New OleDb.OleDbConnection, pmsSmPmsDB As New OleDb.OleDbConnection, ComPmsDB_Archive As New OleDb.OleDbCommand
        Dim WSqlStr As String = String.Empty, I As Object
        Dim A As Integer = 0
        Dim WSqlStr1 As String = String.Empty
        WSqlStr1 = "Please Close All Entry Sections From All Computers."
        WSqlStr1 = WSqlStr1 & vbCrLf & vbCrLf & "Do You Want To Continue?" & vbCrLf
        ' Answering No ends the handler before any database is touched.
        If MsgBox(WSqlStr1, MsgBoxStyle.Critical + MsgBoxStyle.YesNo, "Invoice Re-Arrange") = MsgBoxResult.No Then Exit Sub
        Dim dbsprevious As Access.Dao.Database
        Try
            ' The list of tables to empty comes from this archive file (pms.File2 plus .accdb),
            ' opened non-exclusive and writable with the pms.D_pwd password, while the deletes run
            ' on the separate PrnDB connection.
            WArchiveFileName = pms.File2 & ".accdb"
            Dim wrkDefault As Access.Dao.Workspace = DAODBEngine_definst.Workspaces(0)
            dbsprevious = wrkDefault.OpenDatabase(WArchiveFileName, False, False, ";pwd=" & pms.D_pwd)
            ' common.b and common.b1 are shared module fields, so their values are overwritten
            ' here and stay set after the handler ends.
            common.b = dbsprevious.TableDefs.Count

            If PrnDB.State = ConnectionState.Closed Then
                PrnDB.ConnectionString = pms.ADOStrcnn3
                PrnDB.Open()
            End If

            If common.b > 0 Then
                WSqlStr = ""
                For I = 0 To common.b - 1

                    common.b1 = dbsprevious.TableDefs(I).Name
                    ' Access system tables (MSys prefix) and the five config and operator tables
                    ' are skipped, so those tables keep their rows.
                    If UCase(Strings.Left(common.b1, 4)) <> "MSYS" Then
                        If UCase(common.b1) <> "CONFIG" And UCase(common.b1) <> "OPERATOR" And UCase(common.b1) <> "OPERATORRIGHT" And _
                            UCase(common.b1) <> "OPERATORGROUP" And UCase(common.b1) <> "OPERATORGROUPRIGHT" Then
                            ' Any command left from the previous pass is disposed before a new one
                            ' is built on the same variable.
                            If Not ComPmsDB_Archive Is Nothing Then
                                Try
                                    ComPmsDB_Archive.Dispose()
                                Catch ex As Exception
                                End Try
                            End If
                            ' Errors are swallowed per table, so a table that is missing or locked
                            ' on PrnDB is skipped and the loop goes on with the next name.
                            Try
                                Dim CmdNum As Integer = 0

                                WSqlStr = ""
                                WSqlStr = "delete * from " & "[" & common.b1 & "]"

                                ComPmsDB_Archive = New OleDb.OleDbCommand(WSqlStr, PrnDB)
                                CmdNum = ComPmsDB_Archive.ExecuteNonQuery()
                                ComPmsDB_Archive.Dispose()
                                ' A counts only tables where at least one row was removed; an
                                ' already-empty table returns 0 and is not counted.
                                If CmdNum > 0 Then
                                    A += 1
                                End If
                            Catch ex As Exception
                            End Try

                        End If
                    End If
                Next I
            End If

            ' The archive database is closed before the second phase; if opening it failed, the
            ' outer Catch makes the same close attempt and ignores any error, such as dbsprevious
            ' never having been set.
            Try
                dbsprevious.Close()
            Catch ex As Exception
            End Try

            If PrnDB.State = ConnectionState.Open Then
                PrnDB.Close()
            End If
        Catch ex As Exception
            Try
                dbsprevious.Close()
            Catch exx As Exception
            End Try
        End Try
        ' The second phase runs whatever happened in the first, because every error above is
        ' caught.
        Dim B As Integer = 0
        Try
            If pmsSmPmsDB.State = ConnectionState.Closed Then
                pmsSmPmsDB.ConnectionString = pms.ADOStrcnn
                pmsSmPmsDB.Open()
            End If
            If Not ComPmsDB_Archive Is Nothing Then
                Try
                    ComPmsDB_Archive.Dispose()
                Catch ex As Exception
                End Try
            End If
            Try
                WSqlStr = ""
                ' Only the table named xxx is emptied on the main connection; the row count lands
                ' in B.
                WSqlStr = "delete * from " & "[xxx]"
                ComPmsDB_Archive = New OleDb.OleDbCommand(WSqlStr, pmsSmPmsDB)
                B = ComPmsDB_Archive.ExecuteNonQuery()
                ComPmsDB_Archive.Dispose()
                If pmsSmPmsDB.State = ConnectionState.Open Then
                    pmsSmPmsDB.Close()
                End If
            Catch ex As Exception
            End Try
        Catch ex As Exception
        End Try
        ' The invoice-number cache is cleared and success is reported even when some or all
        ' deletes failed, since every failure was swallowed.
        pmsSaleInvMaxNo.Clear()
        MsgBox("Invoice Re-Arrange Completed Successfully.", MsgBoxStyle.Information, "Invoice Re-Arrange")
    End Sub

    Private Sub MnuAutoBackupService_Click(sender As Object, e As EventArgs) Handles MnuAutoBackupService.Click

        ' Start, stop and dialog actions are handed to the coordinator as delegates, so it uses
        ' the same service logic as the rest of this form.
        AutoBackupServiceUiCoordinator.ShowDetails(Me, Application.StartupPath, AddressOf StartAutoBackupService, AddressOf StopAutoBackupService, AddressOf ShowBackupDialogSafe)
    End Sub

    Private Sub MnuAutoBackupService_Paint(sender As Object, e As PaintEventArgs) Handles MnuAutoBackupService.Paint
        ' Tag serves as a once-only flag: an empty or zero Tag gives Val 0, the service is queried
        ' and Tag becomes 1, so later repaints skip the query and Checked keeps the state seen at
        ' the first paint.
        If Val(sender.Tag) = 0 Then
            sender.Tag = 1
            Try
                Dim SC As ServiceProcess.ServiceController = GetAutoBackupService()
                If SC Is Nothing Then
                    MnuAutoBackupService.Checked = False
                Else
                    SC.Refresh()
                    ' Both Running and StartPending count as on; any other status, a missing
                    ' service or a lookup error leaves the item unchecked.
                    MnuAutoBackupService.Checked =
                        SC.Status = ServiceProcess.ServiceControllerStatus.Running OrElse
                        SC.Status = ServiceProcess.ServiceControllerStatus.StartPending
                    SC.Dispose()
                End If
            Catch
                MnuAutoBackupService.Checked = False
            End Try
        End If
    End Sub


    ''' <summary>
    ''' Runs the uninstall batch while the service is still listed: each pass runs it elevated and
    ''' hidden, and after the fourth run MM reaches 4 and False is returned without a further check.
    ''' True comes back as soon as a lookup finds no service.
    ''' </summary>
    Public Function StopAutoBackupService() As Boolean
        Dim objService As New ServiceProcess.ServiceController("AutoBackupService")
        Dim MM As Integer = 0
        Try
RETRY:
            objService = New ServiceProcess.ServiceController("AutoBackupService")
            objService = GetAutoBackupService()
            If Not objService Is Nothing Then
                ' Process.Start does not wait for the batch to finish, so the next lookup may
                ' still see the service and trigger another run.
                StartProcessAsAdministrator(My.Application.Info.DirectoryPath & "\" & "UninstallAutoBackupService.bat", 0, 1)
                MM += 1
                If MM < 4 Then
                    GoTo RETRY
                Else
                    Return False
                End If
            Else
                Return True
            End If
        Catch
            Return False
        End Try
    End Function
    ''' <summary>
    ''' With no service installed, runs the uninstall batch once and then the install batch, up to
    ''' four times, until a lookup finds the service. With a service present, it starts one that is
    ''' Stopped, Paused or PausePending and returns False for every other state.
    ''' </summary>
    Public Function StartAutoBackupService() As Boolean
        Try
            Dim objService As New ServiceProcess.ServiceController("AutoBackupService")
            Try
                objService = GetAutoBackupService()
            Catch
            End Try
            If objService Is Nothing Then
                Try
                    StartProcessAsAdministrator(My.Application.Info.DirectoryPath & "\" & "UninstallAutoBackupService.bat", 0, 1)
                Catch

                End Try
                ' Retry pattern as in StopAutoBackupService: MM counts install runs, and after the
                ' fourth one the function returns False without checking again.
                objService = New ServiceProcess.ServiceController("AutoBackupService")
                Dim MM As Integer = 0
                Try
RETRY:
                    objService = New ServiceProcess.ServiceController("AutoBackupService")
                    objService = GetAutoBackupService()
                    If objService Is Nothing Then
                        StartProcessAsAdministrator(My.Application.Info.DirectoryPath & "\" & "InstallAutoBackupService.bat", 0, 1)
                        MM += 1
                        If MM < 4 Then
                            GoTo RETRY
                        Else
                            Return False
                        End If
                    Else
                        Return True
                    End If
                Catch
                    Return False
                End Try
            Else
                ' Any exception from Start is caught by the outer Catch and gives False.
                If objService.Status.Equals(ServiceProcess.ServiceControllerStatus.Stopped) Then
                    objService.Start()
                    Return True
                ElseIf objService.Status.Equals(ServiceProcess.ServiceControllerStatus.Paused) Then
                    objService.Start()
                    Return True
                ElseIf objService.Status.Equals(ServiceProcess.ServiceControllerStatus.PausePending) Then
                    objService.Start()
                    Return True
                Else
                    Return False
                End If
            End If
        Catch
            Return False
        End Try
    End Function
    ''' <summary>
    ''' runas 0 sets the runas verb, which asks for elevation; show maps 0 to 3 onto Normal, Hidden,
    ''' Minimized and Maximized, and other values keep the default style. UseShellExecute must be
    ''' True for the verb to apply, and the call returns without waiting for the process.
    ''' </summary>
    Public Sub StartProcessAsAdministrator(ByVal path As String, Optional ByVal runas As Integer = 0, Optional ByVal show As Integer = 0)
        Dim p As System.Diagnostics.Process = Nothing
        Dim psi As New System.Diagnostics.ProcessStartInfo()
        psi.FileName = path
        If runas = 0 Then   'Run as...
            psi.Verb = "runas"
        End If
        psi.Arguments = ""
        If show = 0 Then
            psi.WindowStyle = System.Diagnostics.ProcessWindowStyle.Normal
        ElseIf show = 1 Then
            psi.WindowStyle = System.Diagnostics.ProcessWindowStyle.Hidden
        ElseIf show = 2 Then
            psi.WindowStyle = System.Diagnostics.ProcessWindowStyle.Minimized
        ElseIf show = 3 Then
            psi.WindowStyle = System.Diagnostics.ProcessWindowStyle.Maximized
        End If
        psi.UseShellExecute = True
        p = System.Diagnostics.Process.Start(psi)

    End Sub
    ''' <summary>
    ''' Returns the installed ServiceController whose name matches AutoBackupService in any letter
    ''' case, or Nothing if there is none or enumeration fails; with no As clause the result is
    ''' typed Object.
    ''' </summary>
    Public Function GetAutoBackupService()
        Try
            For Each ServiceDisplay As ServiceProcess.ServiceController In ServiceProcess.ServiceController.GetServices
                If ServiceDisplay.ServiceName.ToUpper = "AutoBackupService".ToUpper Then
                    Return ServiceDisplay
                End If
            Next
            Return Nothing
        Catch
            Return Nothing
        End Try
    End Function

    Private Sub tmrApplicationControl_Tick(sender As Object, e As EventArgs) Handles tmrApplicationControl.Tick
        Dim objApplicationIds As New clsPmsFormInformations
        ' Each tick reports pmsApplicationId and the login operator with code 2; the returned
        ' status is not checked.
        Dim status As Integer = objApplicationIds.pmsSetApplicationDetails(pmsApplicationId, pms.LoginOperator, 2)
    End Sub

    Private Sub BackgroundWorker4_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker4.DoWork
        ' On Error Resume Next lets a failed launch pass without stopping the worker.
        On Error Resume Next
        If BackgroundWorker4.CancellationPending = True Then
            e.Cancel = True
            BackgroundWorker4.ReportProgress(Nothing)
            Exit Sub
        Else

            ' The relative path is resolved against the current working directory, and the updater
            ' is started only when local.accdb is there.
            If System.IO.File.Exists("local.accdb") = True Then
                Dim p2 As System.Diagnostics.Process = Nothing
                Dim psi As New System.Diagnostics.ProcessStartInfo()
                psi.UseShellExecute = True
                psi.WindowStyle = System.Diagnostics.ProcessWindowStyle.Normal
                ' PmsLocalUpdateValidator.exe is preferred when present in the startup folder;
                ' otherwise pmsLocalUpdaterNet4.exe is launched.
                If System.IO.File.Exists(Application.StartupPath & "\PmsLocalUpdateValidator.exe") Then
                    psi.FileName = "PmsLocalUpdateValidator.exe"
                Else
                    psi.FileName = "pmsLocalUpdaterNet4.exe"
                End If
                ' Arguments are pipe-delimited, e.g. assembly name MyApp and WArea C:\Work give
                ' MyApp|PMS|C:\Work.
                psi.Arguments = My.Application.Info.AssemblyName & "|PMS|" & WArea
                p2 = System.Diagnostics.Process.Start(psi)
                psi = Nothing
            End If
        End If
    End Sub

    Private Sub PropertyMasterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PropertyMasterToolStripMenuItem.Click
        ' A new instance is created on every click, so repeated clicks open several property
        ' master windows.
        Dim PropMas As New frmPropertyMaster
        PropMas.MdiParent = Me
        PropMas.Show()
    End Sub

    Private Sub PropertyBillingToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PropertyBillingToolStripMenuItem.Click
        Dim MainBill As New frmPropertyBillGeneration
        MainBill.MdiParent = Me
        MainBill.Show()
    End Sub

    Private Sub mnusmssetting_Click(sender As Object, e As EventArgs) Handles mnusmssetting.Click
        On Error Resume Next
        JK_FormSmsSetting.Show()
    End Sub

    Private Sub xmlExport_Click(sender As Object, e As EventArgs) Handles xmlExport.Click
        On Error Resume Next
        ' The default form instance is reused, so a second click shows the existing window rather
        ' than a new one.
        pmsFrmTallyXmlExport.Show()
        pmsFrmTallyXmlExport.MdiParent = Me
    End Sub

    Private Sub discountwiseratechange_Click(sender As Object, e As EventArgs) Handles discountwiseratechange.Click
        On Error Resume Next
        ' Any pmsLt process is killed first; if rkIsOpenCurrentAccdbOnNetwork returns True nothing
        ' else happens, otherwise the rate-change dialog opens modally.
        KillProcessByNamejk("pmsLt")
        If rkIsOpenCurrentAccdbOnNetwork() = True Then
        Else
            Dim PmsDiscRate As New pmsdiscountwiseratechange
            PmsDiscRate.ShowDialog()
        End If

    End Sub

    Private Sub MnuMailSetting_Click(sender As Object, e As EventArgs) Handles MnuMailSetting.Click
        On Error Resume Next
        JK_FormEmailSetting.Show()
    End Sub

    'EMAILER ENDS HERE
    Private Sub TestReArrangeToolStripMenuItem_Click(sender As Object, e As EventArgs)

        ' Restarts the marquee: it is closed, leftover pmsLt processes are killed, then it is
        ' started again.
        pmsmarquee.ProcessClose()
        KillProcessByNamejk("pmsLt")
        pmsmarquee.ProcessStart()
    End Sub


    Private Sub tsmMultiUtility_Click(sender As Object, e As EventArgs) Handles tsmMultiUtility.Click
        On Error Resume Next
        With FrmMultiUtility
            .MdiParent = Me
            .StartPosition = FormStartPosition.CenterScreen
            .Show()
        End With
    End Sub
    Private Sub mnuFavorite_Click(sender As Object, e As EventArgs) Handles mnuFavorite.Click
        ' The hint appears only while the favorite menu has no items.
        If mnuFavorite.HasDropDownItems = True Then Exit Sub
        MsgBox("FAVORITE MENU :> Mouse right click on any menu " & vbCrLf & _
               "and choose ''add to favorite'' option" & vbCrLf & _
               "to display the menu in favorite menu", MsgBoxStyle.Information, "PMS")
    End Sub

    ''' <summary>
    ''' The handler is shared by two menu items, and both show the same default CK_RefBy_230509
    ''' instance.
    ''' </summary>
    Private Sub RefByToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles RefByToolStripMenuItem1.Click, RefByToolStripMenuItem.Click
        On Error Resume Next
        CK_RefBy_230509.Show()
        CK_RefBy_230509.MdiParent = Me
    End Sub

    Public Sub Refresh_Dashboard_Snapshot()

        ' The work runs as a background task, so the caller returns at once and the copy happens
        ' later.
        TaskExtension.Fire(Sub()
                               Dim db_name As String
                               db_name = pms.fileName & ".accdb"
                               ' Example: pms.fileName C:\Data\Pms23 gives C:\Data\Pms23.accdb;
                               ' the last backslash is at index 7, so Mid from 9 yields
                               ' Pms23.accdb, and the next line trims it to Pms23.
                               Dim db_Snap_Name As String = Mid(db_name, db_name.LastIndexOf("\") + 2, Len(db_name) - pms.fileName.LastIndexOf("\"))
                               db_Snap_Name = Mid(db_Snap_Name, 1, db_Snap_Name.LastIndexOf("."))
                               ' Pms23 upper-cased is PMS23, which splits on S into PM and 23, so
                               ' element 1 gives PmsArAi23; a name without an S leaves no element
                               ' 1 and GetValue throws.
                               Dim SnapDbFullName As String = "PmsArAi" & Split(db_Snap_Name.ToUpper, "S").GetValue(1)
                               ' A snapshot already written today stops the refresh, so the copy
                               ' happens at most once per day unless the file is missing.
                               If System.IO.File.Exists(WArea & "\" & SnapDbFullName & ".accdb") AndAlso (System.IO.File.GetLastWriteTime(WArea & "\" & SnapDbFullName & ".accdb").Date = Now.Date) Then
                                   Exit Sub
                               End If
                               If JK_CanRunServerDatabaseMaintenance("Dashboard Snapshot Refresh", False) = False Then Exit Sub
                               Dim f = New IWshRuntimeLibrary.FileSystemObjectClass()
                               ' Copies the live database over any existing snapshot in WArea,
                               ' using the Windows Script Host FileSystemObject with overwrite on.
                               CType(f, IWshRuntimeLibrary.IFileSystem3).CopyFile(pms.fileName & ".accdb", WArea & "\" & SnapDbFullName & ".accdb", True)
                               f = Nothing
                           End Sub)


    End Sub

End Class
