' Backs up the database's .CDB files whose creation or modification date falls within a chosen
' number of days, either into one ZIP archive or into a new dated folder under the selected backup
' base path. CopyDataBase4 builds the destination name, picks a free archive or folder name,
' counts the qualifying files to size the progress bar, and then copies or zips them. The outcome
' decides which completion message is shown. The shared flag K_FileReplace carries the user's
' overwrite answer from kfrmdialog back into the copy loop, and it is reset to 0 on every exit
' path.
Option Strict Off
Option Explicit On

Imports System.IO

Partial Module KFullBackup
    ''' <summary>
    ''' FilePath gives the source folder (the part before its last backslash). A CNo of "B" skips
    ''' all copying. numF and DefBackup are not read here. With zipped = 1 one archive is written;
    ''' any other value copies plain files.
    ''' </summary>
    Public Sub CopyDataBase4(ByRef FilePath As Object, ByRef CNo As Object, Optional ByRef DefBackup As Boolean = True, Optional ByRef numF As Byte = 5, Optional ByRef preFix As String = "", Optional ByRef zipped As Short = 0) '------ zipped 0 means no zip else zip on
        Dim i As Integer
        Dim fs As Object   ' REFERS TO FILE SYSTEM OBJECT
        Dim d As String = String.Empty
        Dim f As String = String.Empty
        Dim F1 As String = String.Empty
        Dim fa As String = String.Empty
        Dim nf As String = String.Empty
        Dim df As String = String.Empty
        Dim fn As String = String.Empty
        Dim FileNo As Object
        Dim cal As Integer, iCount As Integer, flag As Integer
        Dim zipFileName As String = String.Empty
        ' Every run-time error falls through to the next statement, so failures show up only in
        ' the final success test.
        On Error Resume Next
        Dim zip1 As Ionic.Zip.ZipFile = Nothing
        Dim ISREPLACEALL As Boolean
        Dim nam As String = String.Empty
        Dim Folder As Object
        Dim files As Object, Files1 As Object
        Dim fileItem As Object
        Dim fc As New Object
        Dim n1 As String = String.Empty
        Dim dtoday As Object
        Dim cnt As Integer
        Dim TotalTransfer, RemainingAmount As Double
        Dim txtNarration As String = String.Empty

        txtNarration = GetBackupProgressNarration()

        'STARTING PROGRESS
        n1 = "Gathering Information....."
        ' The name starts with a backslash so it can be appended straight to the base path. Its
        ' result is prefix plus ddMMyy.
        zipFileName = "\" & preFix & Format(Now, "ddMMyy")
        ' This is the cutoff date. If Txt5 holds 7, only files created or modified in the last
        ' seven days qualify. Non-numeric text gives Val = 0, so only today's files qualify.
        dtoday = DateAdd(DateInterval.Day, -Val(kfrmnewbackup.Txt5.Text), Today)
        fs = CreateObject("Scripting.FileSystemObject")
        f = GetSelectedBackupBasePath() 'CREATE BACKUP FOLDER IN BACKUP DRIVES
        If Directory.Exists(CStr(f)) = False Then
            MkDir(CStr(f))
        End If
        'SET FOLDER OBJECT TO PARENT FOLDER SO WE CAN CREATE SUBFOLDER
        Folder = fs.GetFolder(f)
        'CREATING THE BACK UP FOLDER SUCCEEDED SO CREATE REAL FOLDER
        Files1 = Folder.SubFolders
        F1 = f & zipFileName              'CREATE REAL FOLDER UNDER DESTINATION FOLDER
        d = Mid(FilePath, 1, InStrRev(FilePath, "\") - 1)   'GET SOURCE PATH
        fc = F1
        If zipped = 1 Then
            F1 = f & zipFileName              'CREATE REAL FOLDER UNDER DESTINATION FOLDER
            fn = F1
            flag = 0
            ' The first candidate is base\prefix+ddMMyy.ZIP. If that file already exists, flag is
            ' added to the name (…ddMMyy1.ZIP, then …ddMMyy2.ZIP) until an unused name is found.
            ' zipFileName keeps the free name that Save later uses.
            While fn.ToUpper.Substring(fn.Length - 4) <> ".ZIP"
                zipFileName = fn & ".ZIP"
                If File.Exists(zipFileName) Then
                    flag = flag + 1
                    fn = F1 & flag.ToString.Trim
                Else
                    Exit While
                End If
            End While
            System.Windows.Forms.Application.DoEvents()
            ' The first DAO workspace is closed only on the zip path, before the archive is built.
            Call DAODBEngine_definst.Workspaces(0).Close()
            zip1 = New Ionic.Zip.ZipFile

            ' Zip64 extensions are written only when size or entry count needs them. Smaller
            ' archives stay in standard ZIP format.
            zip1.UseZip64WhenSaving = Ionic.Zip.Zip64Option.AsNecessary
        Else
            If Directory.Exists(CStr(fc)) = False Then
                MkDir(CStr(fc))  'DESTINATION FOLDER
            Else
                ' If the dated folder already exists, an underscore and a counter are appended.
                ' The first name that does not exist is created.
                cal = 1
                While 1
                    cal = 1
                    Do While cal <> 0
                        fc = fc & "_" & cal            'ADD NO AFTER FOLDER NAME
                        If Directory.Exists(CStr(fc)) = False Then
                            cal = 5
                            MkDir(CStr(fc))   'ADD NO AFTER FOLDER NAME
                            Exit While
                        End If
                        cal = cal + 1
                    Loop

                End While

            End If
        End If

        Folder = fs.GetFolder(d)
        ' With CNo = "B" nothing is copied. In zip mode no archive is saved, so the failure
        ' message follows. In folder mode the success message follows.
        If CNo = "B" Then GoTo CopyDB
        files = Folder.Files
        iCount = 0
        ' The first pass only counts qualifying files, and iCount becomes the progress total. The
        ' filter matches the copy loop below so the bar reaches its end.
        For Each fileItem In files
            fa = Microsoft.VisualBasic.Right(fileItem.Name, 3)
            nf = fileItem.Attributes
            F1 = fileItem.DateLastModified
            df = fileItem.DateCreated

            ' Only attribute values of exactly 32 (archive) or 1 (read-only) pass. A file carrying
            ' both, value 33, is skipped.
            If fileItem.Attributes = 32 Or fileItem.Attributes = 1 Then
                If fa.ToUpper = "CDB" Then
                    If (CDate(df) >= CDate(dtoday) Or CDate(F1) >= CDate(dtoday)) Then
                        iCount = iCount + 1
                    End If
                End If
            End If
        Next
        kfrmnewbackup.ProgressBar1.Visible = True
        kfrmnewbackup.lblStatus.Visible = True
        kfrmnewbackup.ProgressBar1.Minimum = 0
        kfrmnewbackup.ProgressBar1.Maximum = 100
        kfrmnewbackup.ProgressBar1.Value = 0
        kfrmnewbackup.zipStartTime = DateTime.Now
        For Each fileItem In files

            System.Windows.Forms.Application.DoEvents()
            fn = fileItem.Name
            fa = Microsoft.VisualBasic.Right(fileItem.Name, 3)
            nf = fileItem.Attributes
            F1 = fileItem.DateLastModified
            df = fileItem.DateCreated

            If fileItem.Attributes = 32 Or fileItem.Attributes = 1 Then
                If fa.ToUpper = "CDB" Then
                    If (CDate(df) >= CDate(dtoday) Or CDate(F1) >= CDate(dtoday)) Then
                        If zipped = 1 Then
                            fa = preFix & Format(Now, "ddMMyy")
                            ' An empty directory path puts each file at the root of the archive.
                            zip1.AddFile(System.IO.Path.Combine(d, fn), "")
                            i = i + 1
                            ' This check prevents progress updates when nothing was counted.
                            If iCount > 0 Then
                                kfrmnewbackup.ProgressBar1Update(kfrmnewbackup.zipStartTime, i, iCount, fn)
                            End If
                        Else
                            ' Once the user has answered 2, later clashes are overwritten without
                            ' asking, because that branch falls through to the plain copy.
                            If File.Exists(fc & "\" & fn) And K_FileReplace < 2 Then
                                kfrmdialog.Label1.Text = fn & " File allready exist." & vbNewLine & "Do you want to replace ?"
                                kfrmdialog.Command4.Visible = True
                                kfrmdialog.ShowDialog()
                                ' Answers 1 and 2 overwrite the file. Answer 4 stops the loop and
                                ' marks the run as not completed. Any other answer leaves the
                                ' existing file and moves on.
                                If K_FileReplace = 1 Or K_FileReplace = 2 Then
                                    fs.CopyFile(d & "\" & fn, fc & "\", True)
                                    i = i + 1
                                    If iCount > 0 Then
                                        kfrmnewbackup.ProgressBar1Update(kfrmnewbackup.zipStartTime, i, iCount, fn)
                                    End If
                                ElseIf K_FileReplace = 4 Then
                                    ISREPLACEALL = True
                                    Exit For
                                End If
                            Else
                                fs.CopyFile(d & "\" & fn, fc & "\", True)
                                i = i + 1
                                If iCount > 0 Then
                                    kfrmnewbackup.ProgressBar1Update(kfrmnewbackup.zipStartTime, i, iCount, fn)
                                End If

                            End If
                            System.Windows.Forms.Application.DoEvents()
                        End If
                    End If
                End If
            End If
        Next
        If zipped = 1 Then
            ' The archive is written only here, after every file has been added, so an
            ' interruption before this line leaves no archive.
            zip1.Save(zipFileName)

        End If
CopyDB:
        FileClose(FileNo)
        cal = 0
        kfrmnewbackup.ProgressBar1.Visible = False
        kfrmnewbackup.lblStatus.Visible = False
        ' A run counts as a success only if it was not aborted and, in zip mode, the archive
        ' exists and is non-empty.
        If ISREPLACEALL = False AndAlso (zipped = 0 OrElse File.Exists(zipFileName) AndAlso (New System.IO.FileInfo(zipFileName).Length > 0)) Then  'ERROR HAS HAP THEN DONT SHOW THIS MESSAGE and
            ' The backup record is saved only on this success path.
            Call Sk_SaveBackupDetail(5)
            K_FileReplace = 0
            If kfrmnewbackup.Option1.Checked = True Then
                MsgBox("Data Backup Completed Successfully at " & kfrmnewbackup.txtcurrentpath.Text, MsgBoxStyle.Information)
            Else
                MsgBox("Data Backup Completed Successfully at " & kfrmnewbackup.txtAltpath.Text, MsgBoxStyle.Information)
            End If
        ElseIf ISREPLACEALL = True Then
            K_FileReplace = 0
            If kfrmnewbackup.Option1.Checked = True Then
                MsgBox("Data Backup Not Completed Successfully at " & kfrmnewbackup.txtcurrentpath.Text, MsgBoxStyle.Exclamation)
            Else
                MsgBox("Data Backup Not Completed Successfully at " & kfrmnewbackup.txtAltpath.Text, MsgBoxStyle.Exclamation)
            End If
        Else

            K_FileReplace = 0
            If kfrmnewbackup.Option1.Checked = True Then
                MsgBox("Data Backup Not Completed Successfully at " & kfrmnewbackup.txtcurrentpath.Text, MsgBoxStyle.Exclamation)
            Else
                MsgBox("Data Backup Not Completed Successfully at " & kfrmnewbackup.txtAltpath.Text, MsgBoxStyle.Exclamation)
            End If
        End If
        On Error Resume Next
        ' The archive object is released on the normal exit whether or not Save succeeded.
        If zip1 IsNot Nothing Then
            zip1.Dispose()
            zip1 = Nothing
        End If
        Exit Sub

ERR_TRAP:

        kfrmnewbackup.ProgressBar1.Visible = False
        kfrmnewbackup.lblStatus.Visible = False
        ' Errors other than 5 and 424 are shown with the current file name and mark the backup as
        ' failed.
        If Err.Number <> 5 And Err.Number <> 424 Then
            MsgBox(fn & "  " & Err.Description)
            ISREPLACEALL = True
        End If
        ' Error 76 (path not found) resets the overwrite answer, releases the archive and ends the
        ' routine. Every other error resumes at the next statement.
        If Err.Number = 76 Then
            K_FileReplace = 0
            MsgBox("Invalid Backup Path")
            If zip1 IsNot Nothing Then
                zip1.Dispose()
                zip1 = Nothing
            End If
        Else
            Resume Next
        End If

    End Sub

End Module
