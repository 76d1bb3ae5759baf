' Rebuilds each branch data database listed in the "master" table from a fresh copy of the start
' template, then refreshes the paired VAT and user-rights databases. CopyDbToAll asks for
' confirmation, checks the template, pauses the main form's timers and closes the shared
' connections. For each branch it copies st_pmsw to blank.accdb, backs up the live file, fills
' blank through JK_Copymaster and swaps it in for the live file. It then runs CopyVatDatabaseMain
' and CopyUrDatabaseMain for each paired path by setting the shared File2 and file4 in turn.
' Problems from these later steps are gathered into one list and reported once, and
' CopyUrDatabaseMain reports its own failures through JK_LastCopyDbError rather than by throwing.
Imports ADODB
Imports System.IO
Imports Microsoft.Office.Interop.Word
Imports Microsoft.Office.Interop
Imports System.Management
Imports Newtonsoft.Json

Imports ADOX
Imports MSChart20Lib

Imports System.Web.Script.Serialization
Imports System.Windows.Forms

Imports System.IO.Compression
Imports Ionic.Zip

Partial Module Module10

    ''' <summary>
    ''' The VAT and user-rights loops only do work when allow is 1. With the default of 0 the
    ''' branches are still rebuilt and their links still checked.
    ''' </summary>
    Public Sub CopyDbToAll(Optional ByVal allow As Int32 = 0)
        ' Most failures in this routine are skipped silently. The err1 handler is switched on only
        ' around the database opens.
        On Error Resume Next
        If JK_BlockDatabaseCopyAtNode("Copy Data For All Branches", True) Then Exit Sub

        Dim Verr As Boolean = False
        Dim str As String = String.Empty
        Dim Quser As String = String.Empty

        Dim i As Int32, ii As Int32

        Dim RecSource As String = String.Empty
        Dim RecTarget As String = String.Empty

        Dim str1 As MsgBoxResult
        Dim STDB As String = String.Empty

        If RunFromNode = True Then
            MsgBox("Re-Arrange Is Not allowed at Node." & vbCr &
                    "Please run Re-Arrange at Server.",
                    MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "PMS: Re-Arrange")
            Exit Sub
        End If

        str1 = MsgBox("!!! Copy Data For All Branch !!!", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2)
        If str1 = MsgBoxResult.No Then
            Exit Sub
        End If

        Dim ws As Microsoft.Office.Interop.Access.Dao.Workspace
        Dim dbs As Microsoft.Office.Interop.Access.Dao.Database
        Dim tdf As Microsoft.Office.Interop.Access.Dao.TableDef
        Dim fldx As Microsoft.Office.Interop.Access.Dao.Field

        Dim vusrstart As Boolean = False
        ' If JK_ValidateCopyDb returns False, the routine stops before any form state, connection
        ' or file has been changed.
        vusrstart = JK_ValidateCopyDb(WArea & "\st_pmsw", pms.fileName)
        If vusrstart = False Then
            MsgBox("Your Start Is Older Than " & pms.fileName.Substring(pms.fileName.LastIndexOf("\") + 1).ToUpper & "." & vbCrLf & "In This Situation Copy Data Will Corrupt Your Data," & vbCrLf & "So First Update Your Start With Latest Start And Do Copy Data.", MsgBoxStyle.Exclamation)
            Exit Sub
        Else

            ' These values hold the picture box and timer states before they are switched off.
            ' Each exit after this point passes them to asSetTimerSetting, timers first and the
            ' picture box last.
            Dim a3, a4, a5, a6, a7, a8, a9, a10, a11 As Boolean
            a3 = pms.MDIForm1.Picture1.Visible
            a4 = pms.MDIForm1.Timer1.Enabled
            a5 = pms.MDIForm1.Timer2.Enabled
            a6 = pms.MDIForm1.Timer3.Enabled
            a7 = pms.MDIForm1.Timer4.Enabled
            a8 = pms.MDIForm1.Timer5.Enabled
            a9 = pms.MDIForm1.Timer6.Enabled
            a10 = pms.MDIForm1.Timer7.Enabled
            a11 = pms.MDIForm1.TimerSaver.Enabled

            pms.MDIForm1.Picture1.Visible = False
            pms.MDIForm1.Picture1.Visible = False
            pms.MDIForm1.WebBrowser1.Visible = False
            pmsmarquee.ProcessClose()

            pms.MDIForm1.Timer1.Enabled = False
            pms.MDIForm1.Timer2.Enabled = False
            pms.MDIForm1.Timer3.Enabled = False
            pms.MDIForm1.Timer4.Enabled = False
            pms.MDIForm1.Timer5.Enabled = False
            pms.MDIForm1.Timer6.Enabled = False
            pms.MDIForm1.Timer7.Enabled = False
            pms.MDIForm1.TimerSaver.Enabled = False

            ' The template is checked before any connection is closed, so a missing template only
            ' needs the timers restored.
            If Dir(WArea & "\st_pmsw.accdb", FileAttribute.Normal) = "" Then
                MsgBox("Cannot Re-Arrange File", MsgBoxStyle.SystemModal + MsgBoxStyle.Critical)
                asSetTimerSetting(a4, a5, a6, a7, a8, a9, a10, a11, a3)
                Exit Sub
            End If

            as_breakInvoiceINSeriesAndCSNO(enmTableTypeForInvoiceBreaking.BreakInvoice_MONEY_RECIEPT, String.Empty, #1/1/1001#, #1/1/1001#, String.Empty)
            ' Every shared connection and default workspace is closed so the branch files are not
            ' held open while they are copied and replaced. Dbopen at the end opens them again.
            SafeCloseDaoDb(Db)

            G_Con.Close()
            G_con1.Close()
            G_Con2.Close()

            DAODBEngine_definst.Workspaces(0).Close()
            AccessApplication_definst.Workspaces(0).Close()

            pmsessgb.DisposeOleCon()
            G_Con5_TaxDB.Close()

            Dim dbEng As New Microsoft.Office.Interop.Access.Dao.DBEngine
            Dim DatabaseFileName As String = String.Empty
            Dim DatabaseFileNameUR As String = String.Empty
            Dim db2 As Microsoft.Office.Interop.Access.Dao.Database

            Dim rs1 As Microsoft.Office.Interop.Access.Dao.Recordset
            Dim CntRecord As Int32
            Dim strURPath As String = String.Empty

            Dim clst As New List(Of String)
            Dim alst As New List(Of String)
            Dim copiedLinks As New List(Of KeyValuePair(Of String, String))
            Dim vatCopyWarnings As New List(Of String)

            ' pms.accdb is opened exclusively on a separate engine, dbEng. Its "master" table
            ' supplies each branch's datafile path relative to WArea.
            db2 = dbEng.Workspaces(0).OpenDatabase(WArea & "\pms.accdb", True, False, ";pwd=" & D_pwd)
            rs1 = db2.OpenRecordset("master", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)

            CntRecord = rs1.RecordCount

            If CntRecord > 0 Then
                rs1.MoveFirst()


                While (rs1.EOF = False)
                    Dim fso As New IWshRuntimeLibrary.FileSystemObject

                    ' The path is uppercased before "PMS" is replaced, so the match always hits.
                    ' For example, datafile "\PMS01" gives WArea & "\PMS01", "\pmswt01" for the
                    ' VAT path and "\pmsur01" for the user-rights path, all without extensions.
                    DatabaseFileName = WArea & rs1.Fields("datafile").Value
                    strURPath = ""
                    strURPath = WArea & Replace(rs1.Fields("datafile").Value.ToString.ToUpper, "PMS", "pmswt")
                    DatabaseFileNameUR = ""
                    DatabaseFileNameUR = WArea & Replace(UCase(rs1.Fields("datafile").Value), "PMS", "pmsur")

                    ' Branches with neither an .mdb nor an .accdb file are skipped and added to
                    ' none of the three lists.
                    If (fso.FileExists(DatabaseFileName & ".mdb") = True Or fso.FileExists(DatabaseFileName & ".accdb") = True) Then

                        clst.Add(strURPath)
                        alst.Add(DatabaseFileNameUR)
                        copiedLinks.Add(New KeyValuePair(Of String, String)(DatabaseFileName, DatabaseFileNameUR))

                        STDB = DatabaseFileName

                        'Copy st_pmsw To blank.accdb
                        fso.CopyFile(WArea & "\st_pmsw.accdb", WArea & "\blank.accdb", True)
                        RecSource = WArea & "\blank"
                        ' The backup name joins year, month, day, hour and minute without zero
                        ' padding, so it only resolves to the minute.
                        RecTarget = WArea & "\" & Year(Today).ToString.Trim & Month(Today).ToString.Trim & DateAndTime.Day(Today).ToString.Trim & Hour(TimeOfDay).ToString.Trim & Minute(TimeOfDay).ToString.Trim & ".Old"

                        Dim strUserAuthPwd As String = String.Empty
                        ' When both formats exist, .accdb is used. Verr records which format was
                        ' chosen and later tells JK_ReplaceLiveDatabaseAfterCopy the same thing.
                        If fso.FileExists(STDB & ".accdb") = True Then
                            Verr = True

                            fso.CopyFile(STDB & ".accdb", RecTarget, True)
                            ' err1 is active only for this open, so a password error can reach
                            ' VerPass and Resume can retry the open.
                            On Error GoTo err1
                            Db = JK_TryOpenAccdbWithKnownPasswords(DatabaseFileName & ".accdb", strUserAuthPwd, True, 8, 400)
                            On Error Resume Next
                        ElseIf fso.FileExists(STDB & ".mdb") = True Then
                            Verr = False

                            fso.CopyFile(STDB & ".mdb", RecTarget, True)
                            On Error GoTo err1
                            Db = DAODBEngine_definst.Workspaces(0).OpenDatabase(DatabaseFileName & ".mdb", True, False, ";pwd=" & D_pwdOD)
                            On Error Resume Next
                        End If

                        On Error GoTo err1
                        dbs = DAODBEngine_definst.Workspaces(0).OpenDatabase(RecSource & ".accdb", True, False, ";pwd=" & D_pwd)
                        On Error Resume Next
                        ' Both handles are closed before the copy. blank is then reopened
                        ' non-exclusively and passed to JK_Copymaster together with the format
                        ' label and the password found earlier.
                        If Verr = True Then
                            SafeCloseDaoDb(Db)
                            SafeCloseDaoDb(dbs)
                            dbs = DAODBEngine_definst.Workspaces(0).OpenDatabase(RecSource & ".accdb", False, False, ";pwd=" & D_pwd)
                            ' If the copy fails, blank.accdb is set aside through
                            ' JK_PreserveFailedCopyDatabase and the timers are restored. The whole
                            ' run then stops, so the remaining branches and the VAT and
                            ' user-rights steps are not processed.
                            If JK_Copymaster(STDB, RecSource, dbs, False, "Copy Data", "ACCDB", RecTarget, True, strUserAuthPwd) Then
                            Else
                                SafeCloseDaoDb(dbs)
                                If File.Exists(RecSource & ".accdb") Then
                                    JK_PreserveFailedCopyDatabase(RecSource & ".accdb")
                                End If
                                asSetTimerSetting(a4, a5, a6, a7, a8, a9, a10, a11, a3)
                                JK_ShowCopyDataFailedAlert()
                                Exit Sub
                            End If
                        Else
                            SafeCloseDaoDb(Db)
                            SafeCloseDaoDb(dbs)
                            dbs = DAODBEngine_definst.Workspaces(0).OpenDatabase(RecSource & ".accdb", False, False, ";pwd=" & D_pwd)
                            If JK_Copymaster(STDB, RecSource, dbs, False, "", "MDB", RecTarget, True, "") Then
                            Else
                                SafeCloseDaoDb(dbs)
                                If File.Exists(RecSource & ".accdb") Then
                                    JK_PreserveFailedCopyDatabase(RecSource & ".accdb")
                                End If
                                asSetTimerSetting(a4, a5, a6, a7, a8, a9, a10, a11, a3)
                                JK_ShowCopyDataFailedAlert()
                                Exit Sub

                            End If
                        End If

                        SafeCloseDaoDb(Db)
                        SafeCloseDaoDb(dbs)

                        ' The template's document number is copied into blank before the swap. It
                        ' is synced into the live file again after the swap.
                        JK_CopyStartDbDocumentNumber(WArea & "\st_pmsw.accdb", RecSource & ".accdb")

                        ' Leftover lock files in WArea are deleted before the live file is
                        ' replaced.
                        If Dir(WArea & "\*.ldb") <> "" Then
                            Kill(WArea & "\*.ldb")
                        End If
                        If Dir(WArea & "\*.laccdb") <> "" Then
                            Kill(WArea & "\*.laccdb")
                        End If

                        ' A unique .bak path is reserved for the current live file, and the
                        ' replace step receives it together with Verr.
                        Dim ourBackupPathCopyDbToAll As String = JK_GetUniqueBackupPath(DatabaseFileName, ".bak")
                        JK_ReplaceLiveDatabaseAfterCopy(RecSource & ".accdb", DatabaseFileName, Verr, ourBackupPathCopyDbToAll, 10, 1000)

                        JK_SyncStartDbDocumentNumber(WArea & "\st_pmsw.accdb", DatabaseFileName & ".accdb")

                        Dim ren As String = String.Empty
                        ' start.accdb is renamed with the two-digit day, month and year of its
                        ' last change. After the first rename the file no longer exists, so later
                        ' branches skip this step.
                        If fso.FileExists(WArea & "\st_pmsw.accdb") And fso.FileExists(WArea & "\start.accdb") Then
                            Dim dte As DateTime = fso.GetFile(WArea & "\start.accdb").DateLastModified
                            ren = "start" & Microsoft.VisualBasic.Compatibility.VB6.Support.Format(dte, "ddMMyy") & ".accdb"
                            Rename(WArea & "\start.accdb", WArea & "\" & ren)
                        End If

                    End If
                    rs1.MoveNext()
                End While
            End If

            rs1.Close()
            db2.Close()
            dbEng.Workspaces(0).Close()
            On Error Resume Next
            ' File2 is saved here and restored after the loop. Each VAT path is placed in File2
            ' before CopyVatDatabaseMain runs, and any failure text is taken from
            ' JK_LastCopyDbError.
            Dim tmpFMain As String = File2

            For ii = 0 To clst.Count - 1
                File2 = clst(ii)
                If allow = 1 Then
                    If CopyVatDatabaseMain(allow) = False Then
                        vatCopyWarnings.Add(JK_LastCopyDbError)
                    End If
                End If
            Next
            File2 = tmpFMain

            ' The same save-and-restore pattern is used with file4, which CopyUrDatabaseMain reads
            ' to build its target path.
            Dim tmpFurMain As String = file4
            For ii = 0 To alst.Count - 1
                file4 = alst(ii)
                If allow = 1 Then
                    If CopyUrDatabaseMain(allow) = False Then
                        vatCopyWarnings.Add(JK_LastCopyDbError)
                    End If
                End If
            Next
            file4 = tmpFurMain

            ' The data and user-rights link pair is checked for every branch that was copied,
            ' whatever the value of allow.
            For Each copiedLink In copiedLinks
                Dim urLinkError As String = String.Empty
                If PmsUrLinkMaintenance.JK_RepairAndVerifyPmsUrLinks(copiedLink.Key, copiedLink.Value, urLinkError) = False Then
                    vatCopyWarnings.Add(Path.GetFileName(copiedLink.Key) & " -> " & Path.GetFileName(copiedLink.Value) & ": " & urLinkError)
                End If
            Next

            ' The success message appears only when the list is empty. Otherwise the lines are
            ' joined into JK_LastCopyDbError, logged and shown once.
            If vatCopyWarnings.Count = 0 Then
                MsgBox("Database copied and PMSUR links verified for all maintained branches.", MsgBoxStyle.Information + MsgBoxStyle.SystemModal)
            Else
                JK_LastCopyDbError = "Copy Data For All Branches completed with failures:" & vbCrLf & String.Join(vbCrLf, vatCopyWarnings.ToArray())
                Call LogMessage(JK_LastCopyDbError, "CopyDbToAll", "company.vb")
                JK_ShowCopyDataFailedAlert()
            End If

            ' Connections are reopened and the main data reloaded before the timers and picture
            ' box are restored.
            Dbopen()
            LoadMainjk()
            asSetTimerSetting(a4, a5, a6, a7, a8, a9, a10, a11, a3)


            Exit Sub
' Errors 3031 and -2147217843 call VerPass and Resume retries the same open. Error 3041 calls
' VerPass and continues with the next line. Error 3704 shows the message, reopens the connections
' and then falls through to the closes below. Any other error is shown and execution continues
' with the next line.
err1:
            Select Case Err.Number
                Case Is = 3031
                    Call VerPass(0, "ACCDB")
                    Resume
                Case -2147217843
                    Call VerPass(0, "ACCDB")
                    Resume

                Case 3041
                    Call VerPass(0, "ACCDB")
                    Resume Next

                Case 3704
                    MsgBox(Err.Description)
                    Dbopen()

                Case Else
                    MsgBox(Err.Description)
                    Resume Next

            End Select

            rs1.Close()
            db2.Close()
            dbEng.Workspaces(0).Close()

        End If
    End Sub

    ''' <summary>
    ''' The function returns False with the reason in JK_LastCopyDbError, and any exception is
    ''' caught, logged and turned into False.
    ''' </summary>
    Public Function CopyUrDatabaseMain(Optional ByVal allow As Int32 = 0) As Boolean
        Try
            If JK_BlockDatabaseCopyAtNode("User-rights database refresh", False) Then
                JK_LastCopyDbError = "User-rights database refresh is allowed only on the server."
                Return False
            End If

            Dim templatePath As String = Path.Combine(WArea, "st_pmsur.accdb")
            Dim targetPath As String = file4 & ".accdb"

            If File.Exists(templatePath) = False Then
                JK_LastCopyDbError = "PMSUR template database not found: " & templatePath
                Return False
            End If

            ' A missing target is created from the template without overwriting, and the startup
            ' caches for that path are invalidated.
            If File.Exists(targetPath) = False Then
                File.Copy(templatePath, targetPath, False)
                pms.JK_InvalidateStartupDatabaseCaches(targetPath)
            End If

            ' With allow 0, the function returns True without refreshing when FieldMatchLessK
            ' returns False. Any other allow value always goes on to CopyDBUrMaster.
            If allow = 0 AndAlso Not FieldMatchLessK(WArea & "\st_pmsur", file4) Then
                Return True
            End If

            ' No message is set here, so whatever CopyDBUrMaster left in JK_LastCopyDbError is
            ' what the caller sees.
            If CopyDBUrMaster() = False Then
                Return False
            End If

            ' The caches are invalidated again because the refresh has changed the file after any
            ' earlier invalidation.
            pms.JK_InvalidateStartupDatabaseCaches(targetPath)
            Return True
        Catch ex As Exception
            JK_LastCopyDbError = "PMSUR database refresh failed for " & file4 & ": " & ex.Message
            Call LogMessage(JK_LastCopyDbError, "CopyUrDatabaseMain", "company.vb")
            Return False
        End Try
    End Function
End Module
