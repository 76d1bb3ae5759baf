' Backs up one database file named on the backup form, either by copying it into a new dated
' folder or by packing it into a new dated ZIP archive under the selected backup base path. The
' routine reads form state (the default company label, path options and progress bar), the shared
' K_FileReplace value that a replace dialog updates, and progress helpers. It then reports the
' result in a message box and sets K_FileReplace back to zero. An existing backup folder or
' archive is never reused: a numeric suffix is added until a free name is found.
Imports System
Imports System.IO
Imports System.Security.Cryptography
Imports System.Management
Imports ADODB
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Linq
Imports System.Reflection
Imports System.Web
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Windows.Forms.Control
Imports System.Drawing.Printing
Imports PmsCommonNet4v2

Partial Module KFullBackup

    ''' <summary>
    ''' zipped = 1 selects archive mode, and any other value copies into a folder. Only the folder
    ''' part of FilePath is used, as the source directory, and preFix starts every backup folder or
    ''' archive name.
    ''' </summary>
    Sub CopyDataBase3(ByRef FilePath As Object, ByRef CNo As Object, Optional ByRef DefBackup As Boolean = True, Optional ByRef numF As Byte = 5, Optional ByRef preFix As String = "", Optional ByRef zipped As Short = 0)
        ' Any statement that fails is skipped and execution carries on with the next one. The
        ' outcome therefore rests on chkerror and, in archive mode, on the size of the saved ZIP.
        On Error Resume Next

        Dim n, ff, LBAK, X As Integer
        n = 0

        Dim MF As Object
        Dim IOF As Object

        Dim chkerror As Boolean

        Dim SF, Dd As Object

        Dim iI, kk As Object
        Dim bakFol As String = String.Empty
        Dim BakkfileN As String = String.Empty
        Dim BakkfileZ As String = String.Empty

        Dim Dt As Object
        Dim temppath, temppath1 As String
        temppath = String.Empty
        temppath1 = String.Empty

        Dim dtfname As Object
        Dim tmpdts As String
        Dim fs As Object
        Dim arch As Short
        Dim FileName As Object
        Dim Progval As String = GetBackupProgressNarration()

        Dim zipFile As Ionic.Zip.ZipFile = Nothing


        Dim res As Double
        Dim Narration As String = String.Empty
        Dim ProgressMax As Integer = 2000
        Dim Progressvalue As Integer = 1

        ' A marquee bar shows activity without a known total. It is switched back to Continuous
        ' and hidden once copying ends.
        kfrmnewbackup.ProgressBar1.Visible = True
        kfrmnewbackup.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        kfrmnewbackup.ProgressBar1.MarqueeAnimationSpeed = 70

        Narration = "Gathering Information....."

        ' The name stem is a leading backslash, preFix and today's date as day, month and
        ' two-digit year. It is later appended to the base path.
        tmpdts = "\" & preFix & Format(Now, "ddMMyy")
        If kfrmnewbackup.LblDefaultCompany.Text.Trim <> "" Then
            dtfname = kfrmnewbackup.LblDefaultCompany.Text
            kk = dtfname.ToString.Length
            ' Dropping the label's first character and appending .accdb gives the only file name
            ' that the copy loop accepts. For example, a five-character label yields its last four
            ' characters plus .accdb.
            dtfname = Microsoft.VisualBasic.Right(dtfname, kk - 1)
            dtfname = dtfname & ".accdb"
        End If

        fs = CreateObject("Scripting.FileSystemObject")
        ' The base path is created if it is missing, so GetFolder, MkDir and the ZIP save have a
        ' parent directory.
        Dt = GetSelectedBackupBasePath()

        If Not System.IO.Directory.Exists(Dt) Then
            MkDir(Dt)
        End If

        IOF = fs.GetFolder(Dt)
        Dd = IOF.SubFolders
        temppath1 = Dt + tmpdts

        ' The source folder is FilePath up to, but not including, its last backslash. For example,
        ' C:\Data\Co.accdb gives C:\Data.
        FileName = Mid(FilePath, 1, InStrRev(FilePath, "\") - 1)
        bakFol = temppath1

        If zipped = 1 Then
            temppath1 = Dt + tmpdts
            temppath = temppath1

            ' Finds the first unused archive name: Stem.ZIP, then Stem1.ZIP, Stem2.ZIP and so on,
            ' where Stem is the base path plus the name stem.
            Do
                If Microsoft.VisualBasic.Right(temppath.ToUpper, 4) <> ".ZIP" Then
                    BakkfileZ = temppath & ".ZIP"
                    If File.Exists(BakkfileZ) Then
                        n = n + 1
                        temppath = temppath1 & n.ToString.Trim
                    Else
                        Exit Do
                    End If
                Else
                    Exit Do
                End If
            Loop

            zipFile = New Ionic.Zip.ZipFile
            ' Zip64 extensions are used only when the archive needs them.
            zipFile.UseZip64WhenSaving = Ionic.Zip.Zip64Option.AsNecessary
        Else
            ' In folder mode, a positive result from the progress helper hides the progress window
            ' and leaves before any folder is made or any file is copied.
            res = Sk_SetProgress(Narration, ProgressMax, Progressvalue, True)
            If Val(res) > 0 Then
                Sk_HideProgressWnd()
                Exit Sub
            End If

            If Not System.IO.Directory.Exists(bakFol) Then
                MkDir(bakFol)
            Else
                ff = 1
                LBAK = 0
                Do While (LBAK <= 0)

                    ' Suffixes accumulate because bakFol keeps the previous attempt, giving
                    ' Stem_1, then Stem_1_2, then Stem_1_2_3.
                    bakFol = bakFol & "_" & CStr(ff)
                    If Not System.IO.Directory.Exists(bakFol) Then
                        LBAK = 5
                        MkDir(bakFol)
                        Exit Do
                    End If
                    ff = ff + 1
                Loop
            End If
        End If

        IOF = fs.GetFolder(FileName)
        Dd = IOF.Files
        ProgressMax = Dd.Count + 3
        Progressvalue = 1
        ' Every file in the source folder is visited, but only the one whose name matches dtfname,
        ' ignoring case, is backed up. DoEvents keeps the form responsive during the loop.
        For Each MF In Dd
            Application.DoEvents()
            SF = MF.Name
            If SF.ToString.ToUpper = dtfname.ToString.ToUpper Then
                Narration = SF

                If zipped = 1 Then
                    BakkfileN = preFix & Format(Now, "ddMMyy")
                    ' The database is stored at the archive root, with no folder path inside the
                    ' ZIP.
                    zipFile.AddFile(System.IO.Path.Combine(FileName, SF), "")
                Else
                    ' The replace prompt appears only when the file already exists in the target
                    ' folder and K_FileReplace is below 2. At 2 or more, the file is overwritten
                    ' without asking.
                    If File.Exists(bakFol & "\" & SF) And K_FileReplace < 2 Then

                        kfrmdialog.Label1.Text = SF & " File allready exist." & vbNewLine & "Do you want to replace ?"
                        kfrmdialog.Command4.Visible = True

                        kfrmdialog.ShowDialog()
                        ' K_FileReplace is read again after the dialog closes. A value of 1 or 2
                        ' overwrites the file, 4 marks the backup as failed and stops the loop,
                        ' and any other value leaves the existing copy untouched.
                        If K_FileReplace = 1 Or K_FileReplace = 2 Then
                            fs.CopyFile(FileName & "\" & SF, bakFol & "\", True)
                        ElseIf K_FileReplace = 4 Then
                            chkerror = True
                            Exit For
                        End If
                    Else
                        fs.CopyFile(FileName & "\" & SF, bakFol & "\", True)
                    End If
                End If
            End If


            If Progressvalue = ProgressMax Then
                ProgressMax = 100
                Progressvalue = 1
            End If

        Next

        ' In archive mode nothing reaches disk until Save runs, after every file has been visited.
        If zipped = 1 Then
            zipFile.Save(BakkfileZ)
        End If

        FileClose(iI)

        X = 0
        res = Sk_SetProgress(Narration, ProgressMax, Progressvalue, True)
        kfrmnewbackup.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        kfrmnewbackup.ProgressBar1.Visible = False

        ' Success requires chkerror to be unset. In archive mode it also requires the ZIP to exist
        ' and be non-empty.
        If chkerror = False AndAlso (zipped = 0 OrElse (File.Exists(BakkfileZ) AndAlso New FileInfo(BakkfileZ).Length > 0)) Then
            Call Sk_SaveBackupDetail(4)
            K_FileReplace = 0
            ' The message shows the current path when Option1 is checked, and the alternate path
            ' otherwise.
            If kfrmnewbackup.Option1.Checked = True Then
                MsgBox("Data Backup Completed Successfully at " & kfrmnewbackup.txtcurrentpath.Text, MsgBoxStyle.Information)
            Else
                MsgBox("Data Backup Completed Successfully at " & kfrmnewbackup.txtAltpath.Text, MsgBoxStyle.Information)
            End If
        Else
            If chkerror = True Then
                'ERROR MESSAGE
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
        End If

        On Error Resume Next

        ' The archive object is released whether the backup succeeded or not.
        If Not zipFile Is Nothing Then
            zipFile.Dispose()
            zipFile = Nothing
        End If

        Exit Sub

tXT:
        If Not Err.Number = 5 And Not Err.Number = 424 Then
            MsgBox(SF & "  " & Err.Description)
            chkerror = True
        End If
        If Err.Number = 76 Then
            K_FileReplace = 0
            MsgBox("Invalid Backup Path")

            If Not zipFile Is Nothing Then
                zipFile.Dispose()
                zipFile = Nothing
            End If
        Else
            Resume Next
        End If
    End Sub


End Module
