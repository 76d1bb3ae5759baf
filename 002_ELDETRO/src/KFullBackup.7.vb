' Works out how big a backup of the working folder WArea will be, and saves the backup settings
' from kfrmnewbackup into the backupinfo table of pms.accdb. K_FindBackupSize reads a mode number
' and the day counts from kfrmnewbackup, then totals file sizes through three helpers. Two helpers
' match files by search pattern, one of them keeping only files written on or after a date. The
' third totals a folder, with or without its subfolders. The total is returned as a megabyte
' string. Each helper shows its own error message and returns -1 instead of throwing, while
' K_SaveDefaultData rethrows and always closes its DAO objects.
Option Strict Off
Option Explicit On

Imports System.IO
Imports Microsoft.Office.Interop

Partial Module KFullBackup

    ''' <summary>
    ''' kfor picks what is measured: 1 is the top folder only, 2 the folder tree, 3 one company
    ''' database, 0 every .accdb, 4 recent .accdb files, 5 PMS databases plus recent .OLD/.BAK
    ''' files, and 6 (auto backup) adds everything else in the folder. The result is a string in
    ''' megabytes with three decimals.
    ''' </summary>
    Public Function K_FindBackupSize(Optional ByRef kfor As Object = 0) As Object
        ' Any failing line is skipped and execution carries on, so a failure does not stop the
        ' sum; the helpers catch their own errors and return -1.
        On Error Resume Next

        Dim FolderBackupSize As Double
        Dim competefolderbackupsize As Double

        Dim TotalFileSize As Double
        Dim dbtype As String = String.Empty
        Dim fileiteminfo As String = String.Empty

        Dim DateLastModified As Object, Attributes As Object, DateCreated As Object
        Dim demo As String = String.Empty
        Dim fl, fitem, fff As Object
        Dim fpath As String = String.Empty
        Dim ff As Object
        Dim fdate As Date
        Dim longval As Integer
        Dim sCompany As String = String.Empty

        ' The company file name is the label text without its first character, with ".accdb"
        ' added; for a label of length n, Right keeps the last n-1 characters.
        If kfrmnewbackup.LblDefaultCompany.Text.Trim <> "" And kfor = 3 Then
            sCompany = kfrmnewbackup.LblDefaultCompany.Text
            longval = Len(sCompany)
            sCompany = Right(sCompany, longval - 1)
            sCompany = sCompany & ".accdb"
        ElseIf sCompany = "" And kfor = 3 Then
            Exit Function
        End If

        ' The cutoff date is today minus the day count typed for that mode; Val turns non-numeric
        ' text into 0, which makes the cutoff today.
        If kfor = 4 Then
            fdate = DateAdd(DateInterval.Day, -Val(kfrmnewbackup.Txt5.Text), Today)
        ElseIf kfor = 5 Then
            fdate = DateAdd(DateInterval.Day, -Val(kfrmnewbackup.Txt6.Text), Today)
        ElseIf kfor = 6 Then
            If Val(kfrmnewbackup.Txt7.Text) > 0 Then
                fdate = DateAdd(DateInterval.Day, -Val(kfrmnewbackup.Txt7.Text), Today)
            Else
                ' The default Date is the earliest possible date, and every file's write time is
                ' on or after it.
                fdate = Nothing
            End If
        End If

        ' The FileSystemObject's Files collection is read only by the loop in the final Else
        ' branch; modes 0 to 6 go through the .NET helpers.
        ff = CreateObject("Scripting.FileSystemObject")
        fpath = WArea & "\"
        fff = ff.GetFolder(fpath)
        fl = fff.Files

        If kfor = 1 Or kfor = 2 Then
            If kfor = 2 Then
                competefolderbackupsize = competefolderbackupsize + getFolderSizejk(New DirectoryInfo(fpath), True)
            Else
                FolderBackupSize = FolderBackupSize + getFolderSizejk(New DirectoryInfo(fpath), False)
            End If
        ElseIf kfor = 3 Then
            ' The company file name acts as the search pattern, so this totals just that file, or
            ' 0 if it is absent.
            TotalFileSize = TotalFileSize + getFilesSizejk(fpath, False, sCompany.ToString.ToUpper)
        ElseIf kfor = 0 Then
            TotalFileSize = TotalFileSize + getFilesSizejk(fpath, False, "*.ACCDB")
        ElseIf kfor = 4 Then
            ' The helper checks only LastWriteTime against the cutoff, not the creation date.
            TotalFileSize = TotalFileSize + getFilesSizeTillDatejk(fpath, fdate, False, "*.ACCDB")
        ElseIf kfor = 5 Then
            ' PMS databases are always counted in full, whatever their age; only .OLD and .BAK
            ' files are limited by date.
            TotalFileSize = TotalFileSize + getFilesSizejk(fpath, False, "PMS*.ACCDB")
            TotalFileSize = TotalFileSize + getFilesSizeTillDatejk(fpath, fdate, False, "*.OLD")
            TotalFileSize = TotalFileSize + getFilesSizeTillDatejk(fpath, fdate, False, "*.BAK")
        ElseIf kfor = 6 Then  'auto backup 
            TotalFileSize = TotalFileSize + getFilesSizejk(fpath, False, "PMS*.ACCDB")
            If Not IsNothing(fdate) Then
                TotalFileSize = TotalFileSize + getFilesSizeTillDatejk(fpath, fdate, False, "*.OLD")
                TotalFileSize = TotalFileSize + getFilesSizeTillDatejk(fpath, fdate, False, "*.BAK")
            Else
                TotalFileSize = TotalFileSize + getFilesSizejk(fpath, False, "*.OLD")
                TotalFileSize = TotalFileSize + getFilesSizejk(fpath, False, "*.BAK")
            End If

            ' This part adds every top-level file that is not .OLD, .BAK or PMS*.accdb. It takes
            ' the size of the whole top folder and subtracts those three groups.
            Dim fbsize As Double, bakbsize As Double, oldbsize As Double, pmsbsize As Double
            fbsize = getFolderSizejk(New DirectoryInfo(fpath), False)
            bakbsize = getFilesSizejk(fpath, False, "*.OLD")
            oldbsize = getFilesSizejk(fpath, False, "*.BAK")
            pmsbsize = getFilesSizejk(fpath, False, "PMS*.ACCDB")
            ' Example: folder 100 MB, .OLD 10, .BAK 5, PMS 40 gives 45 MB of other files. With
            ' every .OLD/.BAK file recent, the total is 40+10+5+45 = 100 MB.
            fbsize = fbsize - (bakbsize + oldbsize + pmsbsize)
            TotalFileSize = TotalFileSize + fbsize
        Else
            ' This loop runs only for a kfor outside 0 to 6. Only its final Else takes effect
            ' then, counting .accdb files whose attribute value is exactly Archive (32) or
            ' ReadOnly (1).
            For Each fitem In fl
                fileiteminfo = fitem.Name
                ' The last three characters serve as the extension test, so "CDB" matches .accdb
                ' names.
                dbtype = Right(fitem.Name, 3)
                Attributes = fitem.Attributes
                DateLastModified = fitem.DateLastModified
                DateCreated = fitem.DateCreated
                If kfor = 3 Then 'passing Company name
                    If fileiteminfo.ToUpper = sCompany.ToString.ToUpper Then
                        TotalFileSize = TotalFileSize + fitem.size
                        Exit For
                    End If
                ElseIf kfor = 4 Then 'only One Year Back Backup
                    If (Attributes = 32 Or Attributes = 1) And (dbtype.ToString.ToUpper = "CDB") Then
                        If CDate(DateCreated) >= fdate Or CDate(DateLastModified) >= fdate Then
                            TotalFileSize = TotalFileSize + fitem.size
                        End If
                    End If
                ElseIf kfor = 5 Then 'only customized 
                    If ((Attributes = 32 Or Attributes = 1) And dbtype.ToString.ToUpper = "CDB") Or dbtype.ToString.ToUpper = "OLD" Or dbtype.ToString.ToUpper = "BAK" Then
                        demo = Left(fileiteminfo, 3)
                        If demo.ToUpper = "PMS" And dbtype.ToString.ToUpper = "CDB" Then
                            TotalFileSize = TotalFileSize + fitem.size
                        Else
                            If CDate(DateCreated) >= fdate Or CDate(DateLastModified) >= fdate Then
                                TotalFileSize = TotalFileSize + fitem.size
                            End If
                        End If
                    End If
                ElseIf kfor = 6 Then  'auto backup 
                    If ((Attributes = 32 Or Attributes = 1) And dbtype.ToString.ToUpper = "CDB") Or dbtype.ToString.ToUpper = "OLD" Or dbtype.ToString.ToUpper = "BAK" Then
                        demo = Left(fileiteminfo, 3)
                        If demo.ToUpper = "PMS" And dbtype.ToString.ToUpper = "CDB" Then
                            TotalFileSize = TotalFileSize + fitem.size
                        Else
                            If Not IsNothing(fdate) Then
                                If CDate(DateCreated) >= fdate Or CDate(DateLastModified) >= fdate Then
                                    TotalFileSize = TotalFileSize + fitem.size
                                End If
                            Else
                                TotalFileSize = TotalFileSize + fitem.size
                            End If
                        End If
                    Else
                        TotalFileSize = TotalFileSize + fitem.size
                    End If
                Else
                    If (Attributes = 32 Or Attributes = 1) And dbtype.ToString.ToUpper = "CDB" Then
                        TotalFileSize = TotalFileSize + fitem.size
                    End If
                End If
            Next
        End If
        '----
        With kfrmnewbackup
            ' Sizes are in bytes; two divisions by 1024 give megabytes. For example, 5,242,880
            ' bytes becomes 5120, then 5, formatted as "5.000".
            TotalFileSize = (TotalFileSize / 1024)

            FolderBackupSize = FolderBackupSize / 1024
            competefolderbackupsize = competefolderbackupsize / 1024

            ' A kfor outside 0 to 6 also yields "0.000" from the megabyte total, because only
            ' modes 1 and 2 add to the folder totals.
            If kfor = 0 Or kfor = 3 Or kfor = 4 Or kfor = 5 Or kfor = 6 Then
                K_FindBackupSize = Format(Val((TotalFileSize) / 1024), "#######.000")
            ElseIf kfor = 1 Then
                K_FindBackupSize = Format(Val((FolderBackupSize) / 1024), "#######.000")
            ElseIf kfor = 2 Then
                K_FindBackupSize = Format(Val((competefolderbackupsize) / 1024), "#######.000")
            End If
        End With

        ' The return value is already set, so clearing these locals does not change the result; it
        ' only drops the COM references.
        FolderBackupSize = Nothing
        demo = Nothing
        TotalFileSize = Nothing
        DateCreated = Nothing
        DateLastModified = Nothing
        Attributes = Nothing
        dbtype = Nothing
        fileiteminfo = Nothing
        fitem = Nothing
        competefolderbackupsize = Nothing
        fl = Nothing
        fff = Nothing
        fpath = Nothing
        ff = Nothing
        fdate = Nothing
        longval = Nothing
        sCompany = Nothing

    End Function

    ''' <summary>
    ''' Totals the lengths of files matching fsearch whose LastWriteTime is on or after TillDate. It
    ''' returns -1 after showing a message box if the folder can't be read.
    ''' </summary>
    Public Function getFilesSizeTillDatejk(ByVal dpath As String, ByVal TillDate As Date, ByVal includeSubfolders As Boolean, Optional ByVal fsearch As String = "*") As Long
        Try
            Dim size As Long = 0
            Dim dInfo As New DirectoryInfo(dpath)
            Dim fInfoList() As FileInfo
            If includeSubfolders Then
                fInfoList = dInfo.GetFiles(fsearch, SearchOption.AllDirectories)
            Else
                fInfoList = dInfo.GetFiles(fsearch, SearchOption.TopDirectoryOnly)
            End If
            Dim file As FileInfo
            '--
            For Each file In fInfoList
                ' Compare returns a value of 0 or below when TillDate is not later than the write
                ' time, so a file written exactly at the cutoff is counted.
                If DateTime.Compare(TillDate, file.LastWriteTime) <= 0 Then
                    size = size + file.Length
                End If
            Next file
            getFilesSizeTillDatejk = size
        Catch ex As Exception
            MsgBox("Error: " & ex.Message)
            getFilesSizeTillDatejk = -1
        End Try
    End Function

    ''' <summary>
    ''' Same as the dated version but with no date filter. The pattern is matched by
    ''' DirectoryInfo.GetFiles, which on Windows ignores letter case, so "*.ACCDB" also finds
    ''' ".accdb".
    ''' </summary>
    Public Function getFilesSizejk(ByVal dpath As String, ByVal includeSubfolders As Boolean, Optional ByVal fsearch As String = "*") As Long
        Try
            Dim size As Long = 0
            Dim dInfo As New DirectoryInfo(dpath)
            Dim fInfoList() As FileInfo
            If includeSubfolders Then
                fInfoList = dInfo.GetFiles(fsearch, SearchOption.AllDirectories)
            Else
                fInfoList = dInfo.GetFiles(fsearch, SearchOption.TopDirectoryOnly)
            End If
            Dim file As FileInfo
            '--
            For Each file In fInfoList
                size = size + file.Length
            Next file
            getFilesSizejk = size
        Catch ex As Exception
            MsgBox("Error: " & ex.Message)
            getFilesSizejk = -1
        End Try
    End Function


    ''' <summary>
    ''' Totals file lengths in dinfo, recursing into each subfolder when asked. A subfolder that
    ''' fails gives -1 from its own call, and that -1 is added to the parent's sum.
    ''' </summary>
    Public Function getFolderSizejk(ByVal dinfo As DirectoryInfo, ByVal includeSubfolders As Boolean) As Long
        Try
            Dim size As Long = dinfo.EnumerateFiles().Sum(Function(file) file.Length)
            If includeSubfolders Then
                ' The recursive call passes True, so the whole tree below is included once
                ' subfolders are requested.
                size += dinfo.EnumerateDirectories().Sum(Function(dir) getFolderSizejk(dir, True))
            End If
            getFolderSizejk = size
        Catch ex As Exception
            MsgBox("Error: " & ex.Message)
            getFolderSizejk = -1
        End Try
    End Function

    ''' <summary>
    ''' Writes the backup options from kfrmnewbackup into backupinfo. It updates the existing row if
    ''' there is one, or adds a row otherwise. The sno argument is not read.
    ''' </summary>
    Public Sub K_SaveDefaultData(ByRef sno As Object)
        Dim dwa As Object
        Dim dbs As Microsoft.Office.Interop.Access.Dao.Database
        Dim rs As Microsoft.Office.Interop.Access.Dao.Recordset
        Try
            ' The database opens with the password in D_pwd. If this throws, rs and dbs stay
            ' Nothing, and the Finally block checks for that before closing.
            dbs = DAODBEngine_definst.Workspaces(0).OpenDatabase(WArea & "\pms.accdb", False, False, ";pwd=" & D_pwd)
            rs = dbs.OpenRecordset("select top 1 beforeopening,whileclosing,emergencybackup,backuppath,backupreminderdays,CheckRealTimeBackup,TotalFile,RealTime,StartPmsCloud,CloudStartTime,UseAlterPath,Alterbackuppath,backuptype,backupdate,ForDays,sno,Autobackuppath from backupinfo", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

            If rs.RecordCount > 0 Then
                ' The query returns at most one row; moving to the last row puts the cursor on it
                ' before Edit.
                rs.MoveLast()
                rs.Edit()
                rs.Fields("beforeopening").Value = kfrmnewbackup.Check1.Checked
                rs.Fields("whileclosing").Value = kfrmnewbackup.Check2.Checked
                rs.Fields("emergencybackup").Value = kfrmnewbackup.Check3.Checked
                rs.Fields("backuppath").Value = kfrmnewbackup.txtcurrentpath.Text
                ' Zero, negative or non-numeric day counts fall back to the field's default value
                ' defined in the table.
                If Val(kfrmnewbackup.txtdays.Text) <= 0 Then
                    dwa = rs.Fields("backupreminderdays").DefaultValue
                Else
                    dwa = Val(kfrmnewbackup.txtdays.Text)
                End If
                rs.Fields("backupreminderdays").Value = dwa
                rs.Fields("CheckRealTimeBackup").Value = kfrmnewbackup.cheRealTime.Checked
                rs.Fields("TotalFile").Value = Val(kfrmnewbackup.TxtTotalFileIn.Text)
                rs.Fields("RealTime").Value = kfrmnewbackup.MaskRealTime.Text

                rs.Fields("StartPmsCloud").Value = kfrmnewbackup.Check5.Checked
                rs.Fields("CloudStartTime").Value = kfrmnewbackup.MaskEdBox1.Text

                rs.Fields("UseAlterPath").Value = kfrmnewbackup.Option2.Checked
                rs.Fields("Alterbackuppath").Value = kfrmnewbackup.txtAltpath.Text
                rs.Fields("Autobackuppath").Value = GetConfiguredAutoBackupPath()
                rs.Update()
            Else
                ' The new-row path never sets backupreminderdays, so that column takes whatever
                ' the database supplies for new rows.
                rs.AddNew()
                rs.Fields("beforeopening").Value = kfrmnewbackup.Check1.Checked
                rs.Fields("whileclosing").Value = kfrmnewbackup.Check2.Checked
                rs.Fields("emergencybackup").Value = kfrmnewbackup.Check3.Checked
                rs.Fields("CheckRealTimeBackup").Value = kfrmnewbackup.cheRealTime.Checked
                rs.Fields("TotalFile").Value = Val(kfrmnewbackup.TxtTotalFileIn.Text)
                rs.Fields("RealTime").Value = kfrmnewbackup.MaskRealTime.Text

                rs.Fields("StartPmsCloud").Value = kfrmnewbackup.Check5.Checked
                rs.Fields("CloudStartTime").Value = kfrmnewbackup.MaskEdBox1.Text

                rs.Fields("UseAlterPath").Value = kfrmnewbackup.Option2.Checked
                rs.Fields("Alterbackuppath").Value = kfrmnewbackup.txtAltpath.Text
                rs.Fields("backuppath").Value = kfrmnewbackup.txtcurrentpath.Text
                rs.Fields("Autobackuppath").Value = GetConfiguredAutoBackupPath()
                rs.Update()
            End If

        Catch ex As Exception
            ' Rethrowing with a bare Throw keeps the original stack trace, and the Finally block
            ' still runs first.
            Throw
        Finally
            ' Each close has its own empty Catch, so a failure closing the recordset does not stop
            ' the database from being closed.
            Try
                If Not rs Is Nothing Then rs.Close()
            Catch
            End Try
            rs = Nothing

            Try
                If Not dbs Is Nothing Then dbs.Close()
            Catch
            End Try
            dbs = Nothing
            dwa = Nothing
        End Try
    End Sub

End Module
