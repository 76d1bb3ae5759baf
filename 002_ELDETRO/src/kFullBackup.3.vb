' Restores a backed-up file chosen in a hierarchical flex grid, manages which grid rows are
' chosen, fills the drive lists on kfrmNewBackup and writes zip backups of the working-area
' database files. A row counts as chosen when its cells have a red back colour. The check/uncheck
' routines set that colour, and the restore routine reads it and then turns every row white again
' through K_CheckUnCheckFile with kfor 1. The module-level K_FileReplace value decides during a
' restore whether the replace dialog is shown, and it is reset to zero afterwards. Errors are
' handled with On Error Resume Next, so failing steps are skipped and, where checked, reported
' through Err at the end.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports ADODB
Imports System.IO
Imports Ionic.Zip

Partial Module KFullBackup
    ''' <summary>
    ''' Returns without action when K_RestoreForSingle gives 0 or 3. For 1 it restores the first red
    ''' row under the name in the grid form's Label2, and for 2 it restores every red row toward the
    ''' name in kfrmNewBackup.Combo2. A msgshow other than 0 skips the confirmation question.
    ''' </summary>
    Public Sub K_RestoreFile(ByRef target As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, Optional ByRef msgshow As Short = 0)
        'this sub is used to restore backup of files like support files and database backup
        'file is only copied from backup location directory to software working directory by renaming .bak file This task is
        'perform using Shell32.ShellClass Function
        Dim bms As Boolean
        ' The maintenance check runs before anything else, and a False result ends the restore
        ' with no file touched.
        If JK_CanRunServerDatabaseMaintenance("Database Restore", True) = False Then Exit Sub
        Dim kname, kname1, T_Target, Dnameo, O_Dname As String
        Dim K_RCount As Integer
        Dim shellfile As Shell32.Shell
        Dim S_Dname As String = String.Empty
        Dim S_File As String = String.Empty
        Dim ofile As IWshRuntimeLibrary.FileSystemObject
        Dim K_RestoreMsg As MsgBoxResult
        Dim wArea_last As String = String.Empty
        ' From here on any runtime error is passed over and only the last one stays in Err, which
        ' is examined once near the end.
        On Error Resume Next
        Dim tyy As Byte
        ' The result chooses the path: 0 and 3 stop with a message, while 1 and 2 select the two
        ' restore loops below.
        tyy = K_RestoreForSingle(target)
        If tyy = 0 Then 'agr .accdb,txt file kabhi add nhi ki agr current row empty ho to ye msg show kara do.
            MsgBox("Select any file by press F2 Key")
            Exit Sub
        ElseIf tyy = 3 Then
            MsgBox("For Search files click on Search Button")
            Exit Sub

        End If
        wArea_last = WArea

        If msgshow = 0 Then
            K_RestoreMsg = MsgBox("Be Careful " & vbCr & "Current Data May Be Lost! " & vbCr & "Are you sure to restore selected file ", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
            If K_RestoreMsg = MsgBoxResult.No Then Exit Sub
        Else
            K_RestoreMsg = MsgBoxResult.Yes
        End If

        Dim S_Dirname As String
        Dim bakfilename As String = String.Empty
        ofile = New IWshRuntimeLibrary.FileSystemObject
        ' Safety copy: the base name is the text of kfrmnewbackup.Label2 before its first dot, and
        ' if that .accdb exists in WArea it is copied to a .bak beside it before anything is
        ' overwritten.
        S_Dirname = WArea & "\" & Split(kfrmnewbackup.Label2.Text, ".")(0).Trim
        If System.IO.File.Exists(S_Dirname & ".accdb") = True Then
            ' The stamp joins year, month, day, hour and minute with no zero padding, so hour 9
            ' and minute 5 add just "95" to the name.
            bakfilename = S_Dirname & CStr(Year(Today)).Trim & Month(Today).ToString.Trim & Today.Day.ToString.Trim & Hour(TimeOfDay).ToString.Trim & Minute(TimeOfDay).ToString.Trim & ".bak"
            ofile.CopyFile(S_Dirname & ".accdb", bakfilename)
        End If
        shellfile = New Shell32.Shell
        ' Mode 1 restores only the first red row (see the Exit For) and uses the grid form's
        ' Label2 text as the destination file name in WArea.
        If (tyy = 1) Then
            For K_RCount = 1 To target.Rows - 1
                target.Row = K_RCount
                ' Only Row is moved here, so the colour tested is that of the cell in the current
                ' Col of each row.
                If target.CellBackColor.Equals(Color.Red) Then

                    T_Target = target.TextMatrix(K_RCount, 1) & "\" & target.TextMatrix(K_RCount, 0)
                    S_Dname = WArea & "\" & target.TextMatrix(K_RCount, 0)
                    ' Column 1 holds the folder and column 0 the file name. When the joined text
                    ' has more than one colon, e.g. "D:\bk" and "C:\x\a.zip" giving
                    ' "D:\bk\C:\x\a.zip", column 1 alone becomes the source and S_Dname is rebuilt
                    ' from column 0 with column 1's text removed.
                    If Split(T_Target.Trim, ":").Length > 2 Then
                        T_Target = target.TextMatrix(K_RCount, 1)
                        S_Dname = Replace(WArea & target.TextMatrix(K_RCount, 0), target.TextMatrix(K_RCount, 1), "")
                    End If
                    kname = WArea & "\" & target.FindForm.Controls("Label2").Text
                    S_File = kname
                    ' An existing destination goes through the replace dialog unless K_FileReplace
                    ' is 2 or more. K_FileReplace is then set to 1, so the replace branch below
                    ' follows the dialog.
                    If File.Exists(kname) = True And K_FileReplace < 2 Then
                        kfrmdialog.Label1.Text = target.FindForm.Controls("Label2").Text & " allready exist." & vbCrLf & "Do you want to replace ?"
                        kfrmdialog.Command2.Visible = False
                        kfrmdialog.ShowDialog()
                        K_FileReplace = 1
                        If K_FileReplace > 0 Then
                            ' The current file is moved aside under its path minus the last four
                            ' characters plus a Now timestamp and .TMR, after deleting any file of
                            ' that exact name. It is renamed rather than deleted, so it still
                            ' exists if the copy fails.
                            O_Dname = Left(kname, Len(kname) - 4) & Format(Now, "ddmmyyhhnnss") & ".TMR" & Dnameo
                            If File.Exists(O_Dname) = True Then DeleteFileWithRecycleBinFallback(O_Dname)

                            Rename(kname, O_Dname)
                            ' The copy lands under a temporary hhnnss name in WArea and only then
                            ' is renamed to the final name.
                            kname1 = Format(Now, "hhnnss")
                            If InStr(T_Target.ToUpper, ".ZIP") > 0 Then
                                ' For a zip source, Shell32 opens the archive as a folder, and the
                                ' item whose path equals column 0 (case ignored) is copied into
                                ' WArea. CopyHere option 16 answers Yes to All to any prompt, so
                                ' an existing item is overwritten.
                                Dim items As Object = shellfile.NameSpace(target.TextMatrix(K_RCount, 1)).Items
                                Dim outputPath2 As Object = shellfile.NameSpace(WArea)
                                For Each item In items
                                    If target.TextMatrix(K_RCount, 0).ToUpper = item.path.ToString.ToUpper Then
                                        outputPath2.CopyHere(item, 16)
                                    End If
                                Next

                            Else
                                ofile.CopyFile(T_Target, WArea & "\" & kname1, True)
                            End If
                            Rename(WArea & "\" & kname1, kname)
                        Else
                            Cursor.Current = Cursors.Default
                        End If
                    Else

                        kname1 = Format(Now, "hhnnss")
                        If InStr(T_Target.ToUpper, ".ZIP") > 0 Then
                            Dim items As Object = shellfile.NameSpace(target.TextMatrix(K_RCount, 1)).Items
                            Dim outputPath2 As Object = shellfile.NameSpace(WArea)
                            For Each item In items
                                If target.TextMatrix(K_RCount, 0).ToUpper = item.path.ToString.ToUpper Then
                                    ' Option 4 only hides the shell progress dialog. This branch
                                    ' is reached when the destination is absent or K_FileReplace
                                    ' is 2 or more.
                                    outputPath2.CopyHere(item, 4)
                                End If
                            Next

                        Else
                            ofile.CopyFile(T_Target, WArea & "\" & kname1, True)
                        End If
                        Rename(WArea & "\" & kname1, kname)
                    End If

                    Exit For
                End If
            Next

        ElseIf (tyy = 2) Then
            ' Mode 2 visits every red row. Non-zip sources are all copied to the same S_File, so
            ' with several red rows the last one copied is what remains.
            For K_RCount = 1 To target.Rows - 1
                target.Row = K_RCount
                If target.CellBackColor.Equals(Color.Red) Then

                    T_Target = target.TextMatrix(K_RCount, 1) & "\" & target.TextMatrix(K_RCount, 0)
                    S_Dname = WArea & "\" & target.TextMatrix(K_RCount, 0)
                    If Split(T_Target.Trim, ":").Length > 2 Then
                        T_Target = target.TextMatrix(K_RCount, 1)
                        S_Dname = Replace(WArea & target.TextMatrix(K_RCount, 0), target.TextMatrix(K_RCount, 1), "")
                    End If
                    S_File = WArea & "\" & kfrmNewBackup.Combo2.Text.Trim
                    If InStr(T_Target.ToUpper, ".ZIP") > 0 Then
                        Dim items As Object = shellfile.NameSpace(target.TextMatrix(K_RCount, 1)).Items
                        Dim outputPath2 As Object = shellfile.NameSpace(WArea)
                        For Each item In items
                            If target.TextMatrix(K_RCount, 0).ToUpper = item.path.ToString.ToUpper Then
                                ' The flag is chosen per item: 16 (Yes to All) when S_Dname
                                ' already exists and K_FileReplace is below 2, otherwise 4 (no
                                ' progress dialog).
                                outputPath2.CopyHere(item, If(File.Exists(S_Dname) And K_FileReplace < 2, 16, 4))
                            End If
                        Next

                    Else
                        ofile.CopyFile(T_Target, S_File, True)
                    End If
                End If
            Next

        End If
        ' Resetting to 0 means the next restore that finds an existing file shows the replace
        ' dialog again.
        K_FileReplace = 0

        ' Turns every data row white. The same call is made again after the result message.
        K_CheckUnCheckFile(target, 1)
        Cursor.Current = Cursors.Default
        ' Only the last error survives On Error Resume Next, so its description is shown and the
        ' success check below is skipped.
        If Err.Number <> 0 Then
            MsgBox(Err.Description, MsgBoxStyle.Information, "Restore")
            Err.Clear()
            Exit Sub
        Else
            If bms = False Then

                ' Success means the file named by S_File exists and is not empty: the Label2 path
                ' in mode 1, the Combo2 path in mode 2. If no row was red, S_File stays empty and
                ' the failure message appears.
                If S_File <> String.Empty AndAlso File.Exists(S_File) AndAlso (New FileInfo(S_File)).Length > 0 Then
                    MsgBox("Restore Successfull")
                Else
                    MsgBox("Restore Failed! Restored file not found or invalid.")
                End If

            Else

                MsgBox("Some File(s) Not Restored Successfully")
            End If


        End If

        K_CheckUnCheckFile(target, 1)
    End Sub
    ''' <summary>
    ''' With kfor 0, toggles every cell of the rows from Row to RowSel between red (chosen) and
    ''' white. With kfor 1, turns every row from 1 down white.
    ''' </summary>
    Public Sub K_CheckUnCheckFile(ByRef target As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, Optional ByRef kfor As Object = 0)
        'this sub use for uncheck  and check flexgrid value of selected column and row in wizard form
        On Error Resume Next
        Dim K_CkCount, K_CkCount2, CkRow As Integer
        If kfor = 0 Then
            ' Row and Col are moved cell by cell because CellBackColor and CellForeColor act on
            ' the current cell only. The caller's Row and Col are left at the last cell visited.
            For K_CkCount = target.Row To target.RowSel
                For K_CkCount2 = 0 To target.Cols - 1
                    target.Col = K_CkCount2
                    target.Row = K_CkCount
                    If Not target.CellBackColor.Equals(Color.Red) Then


                        target.CellBackColor = Color.Red

                        If K_CkCount2 = 1 Then
                            ' In column 1, text containing the PMSBack folder path gets a fore
                            ' colour equal to the new back colour, so that path is not readable.
                            ' Other text is shown in black.
                            If InStr(target.TextMatrix(K_CkCount, K_CkCount2), "C:\WINDOWS\PMSBack") > 0 Then target.CellForeColor = Color.Red Else target.CellForeColor = Color.Black
                        End If

                    Else
                        ' A red cell is never white, so every red cell turns white here.
                        If Not target.CellBackColor.Equals(Color.White) Then
                            target.CellBackColor = Color.White
                            If K_CkCount2 = 1 Then
                                If InStr(target.TextMatrix(K_CkCount, K_CkCount2), "C:\WINDOWS\PMSBack") > 0 Then target.CellForeColor = Color.White Else target.CellForeColor = Color.Black

                            End If
                        End If

                    End If
                Next
            Next
        ElseIf kfor = 1 Then
            For K_CkCount = 1 To target.Rows - 1
                For K_CkCount2 = 0 To target.Cols - 1
                    target.Col = K_CkCount2
                    target.Row = K_CkCount
                    If Not target.CellBackColor.Equals(Color.White) Then
                        target.CellBackColor = Color.White
                        If K_CkCount2 = 1 Then

                            If InStr(target.TextMatrix(K_CkCount, K_CkCount2), "C:\WINDOWS\PMSBack") > 0 Then target.CellForeColor = Color.White Else target.CellForeColor = Color.Black

                        End If
                    End If
                Next
            Next
        End If
        Exit Sub

L_TEST:
        Resume Next
        K_CkCount = 0
        K_CkCount2 = 0
        CkRow = 0
    End Sub
    ''' <summary>
    ''' Toggles red/white over the selected rows like K_CheckUnCheckFile with kfor 0, but ignores a
    ''' selection starting at header row 0, leaves fore colours alone and puts Row and Col back at
    ''' the end. With Jkfor 1, the whole grid is cleared to white the first time a non-red cell is
    ''' met. Jkfor is ByRef and then set to 0, so this clearing happens once and the caller's value
    ''' changes.
    ''' </summary>
    Public Sub JK_CheckUnCheckFile(ByRef target As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, Optional ByRef kfor As Object = 0, Optional ByRef Jkfor As Object = 0)
        On Error Resume Next
        Dim K_CkCount, K_CkCount2, CkRow, K_col, K_Row, i, j As Integer
        If kfor = 0 Then
            K_col = target.Col
            K_Row = target.Row
            If Val(target.Row) = 0 Then Exit Sub
            For K_CkCount = target.Row To target.RowSel
                For K_CkCount2 = 0 To target.Cols - 1
                    target.Col = K_CkCount2
                    target.Row = K_CkCount
                    If Not target.CellBackColor.Equals(Color.Red) Then
                        If Jkfor = 1 Then
                            For i = 1 To target.Rows - 1
                                For j = 0 To target.Cols - 1
                                    target.Col = j
                                    target.Row = i
                                    If Not target.CellBackColor.Equals(Color.White) Then

                                        target.CellBackColor = Color.White
                                    End If

                                Next
                            Next
                            Jkfor = 0
                        End If
                    End If
                    ' Row and Col are set again because the clearing loop above moved them.
                    target.Col = K_CkCount2
                    target.Row = K_CkCount
                    If Not target.CellBackColor.Equals(Color.Red) Then
                        target.CellBackColor = Color.Red
                    Else
                        If Not target.CellBackColor.Equals(Color.White) Then
                            target.CellBackColor = Color.White
                        End If


                    End If
                Next
            Next
            ' Restoring the saved position keeps the user's current cell where it was before the
            ' toggle.
            target.Col = K_col
            target.Row = K_Row
        End If

L_TEST:
        K_CkCount = 0
        K_CkCount2 = 0
        CkRow = 0
        K_col = 0
        K_Row = 0
        i = 0
        j = 0
    End Sub
    ''' <summary>
    ''' Select-all/deselect-all that keeps its state in target.Tag. An empty Tag marks every data
    ''' row red and stores "1", and "1" turns them white and stores an empty Tag. Any other Tag
    ''' leaves the grid unchanged, and kfor is not read.
    ''' </summary>
    Public Sub K_CheckUnCheckFileAll(ByRef target As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, Optional ByRef kfor As Object = 0)

        On Error Resume Next
        Dim K_CkCount, K_CkCount2 As Integer
        If target.Tag = "" Then
            For K_CkCount = 1 To target.Rows - 1
                For K_CkCount2 = 0 To target.Cols - 1
                    target.Col = K_CkCount2
                    target.Row = K_CkCount
                    target.CellBackColor = Color.Red

                Next
            Next
            target.Tag = "1"
        ElseIf target.Tag = "1" Then
            For K_CkCount = 1 To target.Rows - 1
                For K_CkCount2 = 0 To target.Cols - 1
                    target.Col = K_CkCount2
                    target.Row = K_CkCount
                    target.CellBackColor = Color.White

                Next
            Next
            target.Tag = ""
        End If

L_TEST:
        K_CkCount = 0
        K_CkCount2 = 0
    End Sub
    ''' <summary>
    ''' Fills drive2 with the root of every ready drive and drive3 with the same roots except CD-ROM
    ''' drives (DriveType 4). List1 gets each root with its K_Find_Space value followed by MB.
    ''' </summary>
    Public Sub K_FindTotalDrive()
        On Error Resume Next

        Dim obj As Object
        Dim objDrive As Object
        Dim s As String = String.Empty
        Dim CapM As String = String.Empty
        Dim drivesObject As Object

        drivesObject = CreateObject("Scripting.FileSystemObject")
        obj = drivesObject.Drives
        ' Only List1 is emptied first, so drive2 and drive3 keep any entries from earlier calls.
        kfrmNewBackup.List1.Items.Clear()
        For Each objDrive In obj
            ' Drives that are not ready are skipped, since reading their properties would fail.
            If objDrive.IsReady = True Then
                s = objDrive.DriveLetter & ":\"
                kfrmNewBackup.drive2.Items.Add(s)
                If objDrive.DriveType <> 4 Then
                    kfrmNewBackup.drive3.Items.Add(s)
                End If
                CapM = K_Find_Space(s) & "  MB"
                kfrmNewBackup.List1.Items.Add(UCase(s) & "   " & CapM)
            End If
        Next
        ' With no ready drive the lists are empty and setting index 0 raises an error, which On
        ' Error Resume Next passes over.
        kfrmNewBackup.drive2.SelectedIndex = 0
        kfrmNewBackup.drive3.SelectedIndex = 0
        CapM = Nothing
        s = Nothing
        objDrive = Nothing
        obj = Nothing
        drivesObject = Nothing
    End Sub
    ''' <summary>
    ''' Asks for confirmation, then zips every pms*.accdb file in WArea into a new archive in the
    ''' folder typed in txtcurrentpath. Progress is shown on kfrmNewBackup through its SaveProgress
    ''' handler, and numF is not read.
    ''' </summary>
    Public Sub K_EmergencyBackup(Optional ByRef numF As Object = 0)
        'use to take emergency backup
        On Error Resume Next
        Dim Dname As String = String.Empty
        Dim Fname As String = String.Empty
        Dim Pathp As String = String.Empty
        Dim ofile As IWshRuntimeLibrary.FileSystemObjectClass
        If MsgBox("Do You Want to Take Emergency Backup", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            ofile = New IWshRuntimeLibrary.FileSystemObjectClass
            Pathp = kfrmNewBackup.txtcurrentpath.Text
            If Not System.IO.Directory.Exists(Pathp) Then MkDir(Pathp)
            ' The name comes from hour, day, month and two-digit year. GetUniqueBackupTarget is
            ' given the full path and 1, and its result is the path written.
            Fname = Format(Now, "hhddMMyy") & ".ZIP"
            Dname = GetUniqueBackupTarget(Pathp & "\" & Fname, 1)

            ' The trailing backslash is trimmed only after Dname is built, so it does not change
            ' the archive path.
            If Microsoft.VisualBasic.Right(Pathp, 1) = "\" Then
                Pathp = Left(Pathp, Len(Pathp) - 1)
            End If

            Dim zZip As ZipFile = New ZipFile()
            kfrmNewBackup.zipStartTime = System.DateTime.Now
            ' Zip64 extensions are written only when the archive size or entry count needs them,
            ' so smaller archives stay in the plain zip format.
            zZip.UseZip64WhenSaving = Zip64Option.AsNecessary
            ' The form's Zip_SaveProgress receives save events while Save runs, and zipStartTime
            ' is set just before it so the form has the start time.
            AddHandler zZip.SaveProgress, AddressOf kfrmNewBackup.Zip_SaveProgress

            kfrmNewBackup.lblStatus.BringToFront()
            Dim files As String() = Directory.GetFiles(WArea, "pms*.accdb") ' e.g. "alvalio251214.accdb", "pmsgst*.accdb"
            For Each file In files
                ' All files come from one folder, so their names at the archive root cannot
                ' collide.
                zZip.AddFile(file, "") ' "" means root of the zip archive
            Next

            ' Save writes the whole archive to Dname, and the ZipFile is disposed afterwards to
            ' release it.
            zZip.Save(Dname)
            zZip.Dispose()

            kfrmNewBackup.ProgressBar1.Visible = False
            kfrmNewBackup.lblStatus.Visible = False
            Call Sk_SaveEmergencyDetail(8)
            MsgBox("Back Up Completed")
            Exit Sub

            If Err.Number = 76 Then
                K_FileReplace = 0
                MsgBox("Invalid Backup Path")
                Exit Sub
            End If
            Resume Next
        End If
        ' Reached only when the user answers No, since the Yes branch leaves through Exit Sub.
        Dname = Nothing
        Fname = Nothing
        Pathp = Nothing

        ofile = Nothing
    End Sub
    ''' <summary>
    ''' Runs the same zip backup without asking. A non-empty BPath replaces the txtcurrentpath
    ''' folder, and a non-empty BFile is zipped alone instead of the pms*.accdb set. numF is not
    ''' read.
    ''' </summary>
    Public Sub K_EmergencyBackupDef(Optional ByRef numF As Object = 0, Optional ByRef BPath As Object = "", Optional ByRef BFile As Object = "")
        'use to take emergency backup
        On Error Resume Next
        Dim Dname As String = String.Empty
        Dim Fname As String = String.Empty
        Dim ofile As New IWshRuntimeLibrary.FileSystemObjectClass
        ' Pathp is untyped so it can take BPath, which is declared Object.
        Dim Pathp
        If BPath <> "" Then
            Pathp = BPath
        Else
            Pathp = kfrmNewBackup.txtcurrentpath.Text
        End If

        If Not System.IO.Directory.Exists(Pathp) Then MkDir(Pathp)
        Fname = Format(Now, "hhddMMyy") & ".ZIP"
        Dname = GetUniqueBackupTarget(Pathp & "\" & Fname, 1)

        If Microsoft.VisualBasic.Right(Pathp, 1) = "\" Then
            Pathp = Left(Pathp, Len(Pathp) - 1)
        End If

        Dim zZip As ZipFile = New ZipFile()
        ' ตรวจสอบว่า BFile อยู่ในรูปแบบใด (single file หรือ multiple file)
        If (BFile = "") Then
            ' กรณีที่ BFile ไม่มีค่าจะอ้างถึงการใส่ไฟล์ทั้งหมด
            Dim files As String() = Directory.GetFiles(WArea, "pms*.accdb") ' e.g. "alvalio251214.accdb", "pmsgst*.accdb"
            For Each file In files
                zZip.AddFile(file, "") ' "" means root of the zip archive
            Next
            zZip.Save(Dname)
        Else
            ' The single file is placed at the archive root under its own name, whatever folder it
            ' came from.
            zZip.AddFile(BFile, "")
            zZip.Save(Dname)
        End If

        zZip.Dispose()
        ofile = Nothing

        ' Calls Sk_SaveEmergencyDetail with 8 and shows the message, as K_EmergencyBackup does.
        Call Sk_SaveEmergencyDetail(8)
        MsgBox("Back Up Completed")
        Exit Sub

        If Err.Number = 76 Then
            K_FileReplace = 0
            MsgBox("Invalid Backup Path")
            Exit Sub
        End If
        Resume Next
        Dname = Nothing
        Fname = Nothing
        Pathp = Nothing
        ofile = Nothing
    End Sub


End Module
