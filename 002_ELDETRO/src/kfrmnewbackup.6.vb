' Runs a database backup when the backup button is clicked, choosing between the current working
' path and an alternate path and among several backup modes picked by option buttons. A pre-backup
' check runs first and can cancel the whole operation. Full and sub-drive full backups go through
' CopyDataBase1 on a background task, with the button disabled until the copy finishes. Every
' other mode calls ComplateBackupDatabase directly with a mode number. Failures, including having
' no mode selected, are logged and shown to the user. The Finally block then restores the button
' and the cursor.
Imports System.IO
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.Win32


Partial Friend Class kfrmnewbackup
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Field names follow the shell BROWSEINFO layout, in the same order.
    ''' </summary>
    Private Structure BrowseInfo
        Dim hWndOwner As Integer
        Dim pIDLRoot As Integer
        Dim pszDisplayName As Integer
        Dim lpszTitle As Integer
        Dim ulFlags As Integer
        Dim lpfnCallback As Integer
        Dim lParam As Integer
        Dim iImage As Integer
    End Structure

    Private Async Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        ' backupExecuted records that some mode branch ran. backupFullMode records that the button
        ' was disabled, so Finally re-enables it only in that case.
        Dim backupExecuted As Boolean = False
        Dim backupFullMode As Boolean = False
        Dim IsCheckBeforeBackup As Boolean
        Dim ret As Integer

        Try
            GlobalErrorHandler.LogMessage("Backup command clicked. currentPath=" & txtcurrentpath.Text.Trim() & ", alternatePath=" & txtAltpath.Text.Trim(), "Command3_Click", "KFullBackupNew.vb")

            If Option1.Checked Then
                ' A True result means the check found a reason to stop, so the handler returns
                ' before any backup starts.
                IsCheckBeforeBackup = K_CheckBeforeBackup(K_CompNo, 0)
                If IsCheckBeforeBackup Then
                    GlobalErrorHandler.LogMessage("Backup validation stopped the current-path backup.", "Command3_Click", "KFullBackupNew.vb")
                    Exit Sub
                End If

                ' The Check4 state (0 unchecked, 1 checked, 2 indeterminate) is passed unchanged
                ' as the last argument of every backup call.
                ret = Check4.CheckState
                If optfull.Checked = True Then
                    If (MsgBox("Do You want To Take Full BackUp ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes) Then
                        backupExecuted = True
                        backupFullMode = True
                        SetBackupCommandEnabled(False)
                        ' Task.Run keeps the copy off the UI thread. Await then resumes on the UI
                        ' thread, so Finally re-enables the button only after the copy has
                        ' completed or thrown.
                        Await Task.Run(Sub() CopyDataBase1(WArea & "\pms", K_CompNo, True, 5, "F", False, ret))
                    Else
                        Exit Sub
                    End If
                ElseIf optdata.Checked = True Then
                    backupExecuted = True
                    ' The progress bar and status label are shown only around this data-only call
                    ' and are hidden again once it returns.
                    ProgressBar1.Visible = True
                    lblStatus.Visible = True
                    lblStatus.BringToFront()
                    ' The third argument is the mode number: 1 for data only, then 3, 4, 5 and 6
                    ' for OptDefComp, Opt5, Opt6 and Opt7 in the branches below.
                    ComplateBackupDatabase(WArea & "\pms", K_CompNo, 1, False, 5, "", False, ret)
                    ProgressBar1.Visible = False
                    lblStatus.Visible = False
                ElseIf optfullsubd.Checked Then ''Backup for Sub Drive
                    If (MsgBox("Do You want To Take Full BackUp ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes) Then
                        backupExecuted = True
                        backupFullMode = True
                        SetBackupCommandEnabled(False)
                        ' This call matches the optfull call except that the sixth argument is
                        ' True, which marks the sub-drive variant.
                        Await Task.Run(Sub() CopyDataBase1(WArea & "\pms", K_CompNo, True, 5, "F", True, ret))
                    Else
                        Exit Sub
                    End If
                ElseIf OptDefComp.Checked = True Then
                    backupExecuted = True
                    ComplateBackupDatabase(WArea & "\pms", K_CompNo, 3, False, 5, "", False, ret)
                ElseIf Opt5.Checked = True Then
                    backupExecuted = True
                    ComplateBackupDatabase(WArea & "\pms", K_CompNo, 4, False, 5, "", False, ret)
                ElseIf Opt6.Checked = True Then
                    backupExecuted = True
                    ComplateBackupDatabase(WArea & "\pms", K_CompNo, 5, False, 5, "", False, ret)
                ElseIf Opt7.Checked = True Then
                    backupExecuted = True
                    ComplateBackupDatabase(WArea & "\pms", K_CompNo, 6, False, 5, "", False, ret)
                End If

                Cursor.Current = Cursors.Default
            Else
                ' The alternate-path check receives the text typed in txtAltpath rather than the
                ' company number.
                IsCheckBeforeBackup = JK_CheckBeforeBackup(txtAltpath.Text, 0)
                If IsCheckBeforeBackup Then
                    GlobalErrorHandler.LogMessage("Backup validation stopped the alternate-path backup.", "Command3_Click", "KFullBackupNew.vb")
                    Exit Sub
                End If

                ' The wait cursor stays visible during the synchronous modes and is reset once the
                ' mode branch finishes.
                Cursor.Current = Cursors.WaitCursor


                ' This mode selection mirrors the current-path branch, with the same arguments for
                ' each mode.
                ret = Check4.CheckState
                If optfull.Checked = True Then

                    If (MsgBox("Do You want To Take Full BackUp ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes) Then
                        backupExecuted = True
                        backupFullMode = True
                        SetBackupCommandEnabled(False)
                        Await Task.Run(Sub() CopyDataBase1(WArea & "\pms", K_CompNo, True, 5, "F", False, ret))
                    Else
                        Exit Sub
                    End If
                ElseIf optdata.Checked = True Then
                    backupExecuted = True
                    ComplateBackupDatabase(WArea & "\pms", K_CompNo, 1, False, 5, "", False, ret)
                ElseIf optfullsubd.Checked Then
                    If (MsgBox("Do You want To Take Full BackUp ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes) Then
                        backupExecuted = True
                        backupFullMode = True
                        SetBackupCommandEnabled(False)
                        Await Task.Run(Sub() CopyDataBase1(WArea & "\pms", K_CompNo, True, 5, "F", True, ret))
                    Else
                        Exit Sub
                    End If
                ElseIf OptDefComp.Checked = True Then
                    backupExecuted = True
                    ComplateBackupDatabase(WArea & "\pms", K_CompNo, 3, False, 5, "", False, ret)
                ElseIf Opt5.Checked = True Then
                    backupExecuted = True
                    ComplateBackupDatabase(WArea & "\pms", K_CompNo, 4, False, 5, "", False, ret)
                ElseIf Opt6.Checked = True Then
                    backupExecuted = True
                    ComplateBackupDatabase(WArea & "\pms", K_CompNo, 5, False, 5, "", False, ret)
                ElseIf Opt7.Checked = True Then
                    backupExecuted = True
                    ComplateBackupDatabase(WArea & "\pms", K_CompNo, 6, False, 5, "", False, ret)
                End If

                Cursor.Current = Cursors.Default
            End If

            ' If no mode option is checked, no branch runs. The exception goes to the Catch below,
            ' where it is logged and shown as a message box.
            If Not backupExecuted Then
                Throw New InvalidOperationException("No backup type is selected.")
            End If

            GlobalErrorHandler.LogMessage("Backup command processing returned normally.", "Command3_Click", "KFullBackupNew.vb")

            If pms.fileName = "" Then Exit Sub

        Catch ex As Exception
            ' The full exception text goes to the log, while the user sees only the message. The
            ' progress display is hidden in case a data-only backup failed while it was visible.
            GlobalErrorHandler.LogMessage("Backup command failed: " & ex.ToString(), "Command3_Click", "KFullBackupNew.vb")
            HideBackupProgress()
            ShowBackupMessage(ex.Message, MsgBoxStyle.Exclamation, "Backup")
        Finally
            ' Declining the Yes/No prompt exits before backupFullMode is set. Finally still runs
            ' in that case but leaves the button as it was, since it was never disabled.
            If backupFullMode Then
                SetBackupCommandEnabled(True)
            End If
            Cursor.Current = Cursors.Default
            IsCheckBeforeBackup = False
            ret = 0
        End Try

    End Sub

End Class
