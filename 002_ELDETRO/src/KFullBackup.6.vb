' Backup and restore helpers that drive the kfrmnewbackup form. The search routines open a folder,
' build a wildcard pattern from the form's text boxes, and hand the folder to
' K_AvaliableForRestore, then report the grid's row count. K_ReminderMsg reads the last backup
' date from pms.accdb to decide whether to show a reminder. K_CheckBeforeBackup validates the
' chosen backup path and free space. All of them read and write the form's controls directly, so
' the form must already be loaded.
Imports Microsoft.Office.Interop.Access

Partial Module KFullBackup

    Public Sub K_SearchForRestore(ByRef kdrive)
        ' Every failure is swallowed here, so a bad folder or a bad Combo2 value leaves the grid
        ' and labels showing whatever the later lines can still set.
        On Error Resume Next
        Dim i% = 0, st$ = "", pstr$ = "", k$ = ""
        Dim fo As IWshRuntimeLibrary.FileSystemObject, f As IWshRuntimeLibrary.Folder
        With kfrmnewbackup
            fo = New IWshRuntimeLibrary.FileSystemObject
            f = fo.GetFolder(kdrive)
            If .txtmatchr.Text.Trim = "" Then
                ' k is still empty at this point, so the default pattern is
                ' "b*a*.accdb;pms*.bak;*.old".
                st = "b*" & k & "a*.accdb" & ";" & "pms" & k & "*.bak" & ";" & "*.old"
            Else
                st = .txtmatchr.Text.Trim
            End If
            If .Combo2.Text.Trim <> "" And st.ToUpper = "*.accdb".ToUpper Then
                pstr = .Combo2.Text.Trim
                ' Walks backwards to the last dot, so i ends on the extension separator.
                For i = Len(pstr) To 1 Step -1
                    If Mid(pstr, i, 1) = "." Then
                        Exit For
                    End If
                Next
                ' Takes text starting one character before the dot, and Val keeps only the leading
                ' number. For example, "ab7.xyz" has its dot at 4, Mid gives "7.x", and k becomes
                ' "7".
                k = Val(Mid(pstr, i - 1, Len(pstr) - 4))
                st = .Combo2.Text & ";" & "b*" & k & "a*.accdb"
            End If
            If .Combo2.Text.Trim <> "" And st.ToUpper = "*.bak".ToUpper Then
                pstr = .Combo2.Text.Trim
                For i = Len(pstr) To 1 Step -1
                    If Mid(pstr, i, 1) = "." Then
                        Exit For
                    End If
                Next
                k = Val(Mid(pstr, i - 1, Len(pstr) - 4))
                st = "pms" & k & "*.bak"
            End If
            ' With no user pattern, this block replaces the default from above with one built from
            ' the Combo2 number. For "ab7.xyz" the pattern becomes "B*7A*.ACCDB;PMS7*.BAK;*.OLD".
            If .txtmatchr.Text.Trim = "" Then
                pstr = .Combo2.Text.Trim
                For i = Len(pstr) To 1 Step -1
                    If Mid(pstr, i, 1) = "." Then
                        Exit For
                    End If
                Next
                k = Val(Mid(pstr, i - 1, Len(pstr) - 4))
                st = "b*" & k & "a*.accdb" & ";" & "pms" & k & "*.bak" & ";" & "*.old"
                .File1.Pattern = UCase(st)

                K_AvaliableForRestore(f, 0)
            Else
                .File1.Pattern = st
                K_AvaliableForRestore(f, 0)
            End If
            ' ZIP archives are also searched, but only when the folder is not the application's
            ' own directory.
            If Not kdrive = My.Application.Info.DirectoryPath Then
                .File1.Pattern = "*.ZIP"
                JK_AvaliableForRestore_Zip(f, 0)
            End If
            ' Subtracts one from the row count, treating the first grid row as a header.
            .lbltotalr.Text = "Total " & .MSHFlexGrid1.Rows - 1 & " Files Found"
            .Command4.Text = "Search"
            .Command5.Enabled = True
            .Command8.Enabled = True
        End With
        i = Nothing : pstr = Nothing : st = Nothing : k = Nothing : fo = Nothing : f = Nothing

    End Sub

    Public Sub K_SearchForDelete(ByRef kdrive)
        On Error Resume Next
        Dim st$ = ""
        Dim fo, f
        With kfrmnewbackup
            fo = CreateObject("Scripting.FileSystemObject")
            f = fo.GetFolder(kdrive)
            If .txtmatch.Text.Trim = "" Then
                st = "*.*"
            Else
                st = .txtmatch.Text.Trim

            End If
            .File2.Pattern = st
            ' Uses the same scan routine as restore, with mode 1 instead of 0.
            K_AvaliableForRestore(f, 1)
            .lbltotald.Text = "Total " & .MSHFlexGrid2.Rows - 1 & " Files Found"
            .Command7.Text = "Search"
            .Command5.Enabled = True
            .Command8.Enabled = True
        End With
        st = Nothing : f = Nothing : fo = Nothing

    End Sub

    ''' <summary>
    ''' Returns the number of days since the last backup when that meets the reminder threshold, and
    ''' also shows the reminder label and starts Timer1. Otherwise it returns 0.
    ''' </summary>
    Public Function K_ReminderMsg(ByRef sno) As Short
        On Error Resume Next
        Dim bdate$ = "", rmdays As Integer, dys As Integer, dbb As dao.Database = DAODBEngine_definst.Workspaces(0).OpenDatabase(Module1.WArea & "\pms.accdb", False, False, ";pwd=" & pms.D_pwd)
        Dim rs As dao.Recordset, todaydate As Date
        Dim finalstring$ = ""
        finalstring = "select top 1 beforeopening,whileclosing,emergencybackup,backuppath,backupreminderdays,CheckRealTimeBackup,TotalFile,RealTime,StartPmsCloud,CloudStartTime,UseAlterPath,Alterbackuppath,backuptype,backupdate,ForDays,sno from backupinfo"
        rs = dbb.OpenRecordset(finalstring, dao.RecordsetTypeEnum.dbOpenDynaset)
        If rs.RecordCount > 0 Then
            ' MoveLast is needed because a dynaset's RecordCount may not be complete until the
            ' last record is reached.
            rs.MoveLast()
            todaydate = Today()
            If Not IsDBNull(rs.Fields("backupdate").Value) Then
                bdate = Format(rs.Fields("backupdate").Value, "dd/MM/yyyy")
            End If
            If Not IsDBNull(rs.Fields("backupreminderdays").Value) Then
                rmdays = rs.Fields("backupreminderdays").Value
            Else
                ' A missing reminder setting becomes 0, so any non-negative day count triggers the
                ' reminder.
                rmdays = 0
            End If
            dys = DateDiff(DateInterval.Day, CDate(bdate), todaydate)
            ' For example, with a backup 10 days ago and a setting of 7, dys is 10, the reminder
            ' shows and the function returns 10. With a setting of 12, it returns 0.
            If dys >= rmdays Then
                K_ReminderMsg = dys
                kfrmnewbackup.lblremindermsg.Visible = True
                kfrmnewbackup.Timer1.Enabled = True
            End If

        End If
        dys = Nothing : rmdays = Nothing : bdate = Nothing
        todaydate = Nothing : dbb = Nothing : rs = Nothing

    End Function

    ''' <summary>
    ''' Returns True when the backup must not proceed (bad path or too little space) and False
    ''' otherwise.
    ''' </summary>
    Public Function K_CheckBeforeBackup(ByRef sno, Optional ByRef kfor = 0) As Boolean
        Dim spaceleft As Double, spaceneed As Double
        Dim t$ = "", spath$ = "", ext$ = ""
        Dim fo As IWshRuntimeLibrary.FileSystemObjectClass

        fo = New IWshRuntimeLibrary.FileSystemObjectClass
        If kfrmnewbackup.Option1.Checked = True Then
            spath = kfrmnewbackup.txtcurrentpath.Text
        Else
            spath = kfrmnewbackup.txtAltpath.Text
        End If

        If IsError(fo.GetDriveName(spath)) = False Then

            ' A valid path whose folder does not exist yet is created here.
            If Not System.IO.Directory.Exists(spath) Then MkDir(spath)
        Else
            MsgBox("Invalid Backup Path")
            K_CheckBeforeBackup = True
            If kfrmnewbackup.Option1.Checked = True Then
                kfrmnewbackup.txtcurrentpath.Focus()
            Else
                kfrmnewbackup.txtAltpath.Focus()
            End If
            Exit Function
        End If

        If kfrmnewbackup.Opt7.Checked = False Then
            ext = Module1.WArea
            If kfrmnewbackup.Option1.Checked = True Then
                spath = kfrmnewbackup.txtcurrentpath.Text
            Else
                spath = kfrmnewbackup.txtAltpath.Text
            End If
            If IsError(fo.GetDriveName(spath)) = True Then
                K_CheckBeforeBackup = True
                MsgBox("Invalid Path")
                Exit Function
            End If
        End If

        ' The free-space check runs only when kfor is 0, which is its default.
        If kfor = 0 Then
            With kfrmnewbackup

                If kfrmnewbackup.Option1.Checked = True Then
                    spath = kfrmnewbackup.txtcurrentpath.Text
                Else
                    spath = kfrmnewbackup.txtAltpath.Text
                End If
                t = fo.GetDriveName(spath)
                spaceleft = K_Find_Space(t)
                spaceneed = Val(.lbldatas.Text)
                ' The check blocks on equality too. For example, 500 left against 500 needed is
                ' refused. Both values are compared as they are, so lbldatas must use the same
                ' unit as K_Find_Space.
                If spaceleft <= spaceneed Then
                    K_CheckBeforeBackup = True
                    MsgBox("Insufficient Space avaliable")

                    Exit Function
                End If

            End With
        End If

    End Function

End Module
