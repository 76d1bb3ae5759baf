' Refreshes the manufacturing and temporary Access databases. It copies a blank template from
' WArea, has JK_Copymaster fill that copy with the live data, and swaps the result over the live
' file, keeping a backup. Before each refresh the live file is copied to a minute-stamped .Old
' file. A failed copy is handed to JK_PreserveFailedCopyDatabase and is not swapped in. On Error
' Resume Next is the default, and each database open switches to a local handler that calls
' VerPass for password errors and retries. The file also copies e-invoice columns out of the main
' database's tables into separate tables, moves a database from an older password to the current
' one, and supplies DAO close helpers that release the COM object.
Imports DAO = Microsoft.Office.Interop.Access.Dao

Partial Module Module10



    ''' <summary>
    ''' Refreshes the manufacturing database FileMfg. When neither FileMfg.accdb nor FileMfg.mdb
    ''' exists, it only creates FileMfg.accdb from st_pmsM.accdb, and only if Parameter2 holds
    ''' PMSMFGON=1 or the company's sectorid is 4. Otherwise it rebuilds the file from the template,
    ''' copies the data across, swaps the result in and sets IsMfgEnable. Allowprog decides whether
    ''' the progress bar is shown.
    ''' </summary>
    Public Sub JK_CopyDbStartMfg(Optional ByVal Allowprog As Boolean = False)
        On Error Resume Next
        If JK_BlockDatabaseCopyAtNode("Manufacturing database refresh", True) Then Exit Sub
        Dim isMfg As Boolean = False

        Dim PassWrdMfg As String = String.Empty

        Dim tmp As String = String.Empty
        Dim i, j As Integer
        Dim boxCap As String = String.Empty
        Dim Msg As MsgBoxResult
        Dim Mfgfile As String = String.Empty

        Dim dbMfg As DAO.Database

        Dim fileTarget As String = String.Empty


        Dim Tmpdir As String = String.Empty


        Dim fileDestination As String = String.Empty

        Dim BackupName As String = String.Empty

        Mfgfile = FileMfg
        fileTarget = Mfgfile & ".accdb"

        ' Every later path copies from st_pmsM.accdb, so without the template there is nothing to
        ' do.
        If Dir(WArea & "\st_pmsM.accdb") = "" Then Exit Sub

        If Not System.IO.File.Exists(Mfgfile & ".accdb") Then
            If Not System.IO.File.Exists(Mfgfile & ".mdb") Then
                ' The PMSMFGON flag and the company sector are read from the main database
                ' fileName.accdb, not from the manufacturing file.
                ADOStrcnn = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & fileName & ".accdb;Persist Security Info=False;Jet OLEDB:Database Password=" & D_pwd
                Dim sql1 As String = String.Empty
                Dim dt As New DataTable
                sql1 = "Select * From Parameter2 Where Ucase(fieldName1) ='PMSMFGON' And FieldValue1=1"
                dt = pmsFillDataTable(sql1, ADOStrcnn)
                Dim rc As Integer = dt.Rows.Count
                If rc > 0 Then
                    Dim sFso As New IWshRuntimeLibrary.FileSystemObject
                    sFso.CopyFile(WArea & "\st_pmsM.accdb", Mfgfile & ".accdb", True)
                    dt.Dispose() : dt = Nothing

                    Exit Sub
                End If
                dt.Dispose() : dt = Nothing

                Using adp As New OleDb.OleDbDataAdapter("Select sectorid from [company]", ADOStrcnn)

                    Dim DTcompany As New DataTable
                    adp.Fill(DTcompany)
                    ' Only the first company row is checked. When its sectorid is 4, the PMSMFGON
                    ' row is inserted before the template is copied, so a later call finds the
                    ' flag in Parameter2 directly.
                    If DTcompany.Rows(0)("sectorid") = 4 Then
                        Using cnn As New OleDb.OleDbConnection(ADOStrcnn)
                            cnn.Open()
                            Using com As New OleDb.OleDbCommand
                                com.CommandText = "insert into parameter2 (FieldName1,FieldValue1) values ('PMSMFGON','1')"
                                com.Connection = cnn
                                com.ExecuteNonQuery()
                            End Using
                            cnn.Close()
                        End Using
                        Dim fsoMfg As New IWshRuntimeLibrary.FileSystemObject
                        fsoMfg.CopyFile(WArea & "\st_pmsM.accdb", Mfgfile & ".accdb", True)
                    End If
                    DTcompany.Dispose() : DTcompany = Nothing

                End Using

                ' Whether or not a file was created, this first-time branch never continues to the
                ' data copy.
                Exit Sub
            End If
        End If

        If Allowprog = True Then
            JK_Modprogress.JK_ShowProgressbar("Prepare Data For Manufacturing", "Initializing...")
        End If

        SafeResetDaoEngine(DAODBEngine_Mfg)
        DAODBEngine_Mfg = New DAO.DBEngine
        Dim fso2 As New IWshRuntimeLibrary.FileSystemObject
        ' blank.accdb is a working copy of the template. It receives the data and later replaces
        ' the live file, so st_pmsM.accdb itself is never written to.
        fso2.CopyFile(WArea & "\st_pmsM.accdb", WArea & "\blank.accdb", True)

        tmp = WArea & "\blank"

        fileDestination = tmp & ".accdb"

        Dim accdbDestinationPassword As String = String.Empty

        If fso2.FileExists(Mfgfile & ".accdb") Then
            isMfg = True

            ' The .Old name joins year, month, day, hour and minute without zero padding. CopyFile
            ' overwrites, so two refreshes in the same minute keep only the later copy.
            fso2.CopyFile(Mfgfile & ".accdb", WArea & "\" & (Year(Today)).ToString.Trim & (Month(Today)).ToString.Trim & (DateAndTime.Day(Today)).ToString.Trim & (Hour(TimeOfDay)).ToString.Trim & (Minute(TimeOfDay)).ToString.Trim & ".Old", True)
            ' Errors from this open go to L1, where password errors call VerPass and retry the
            ' open. Resume Next is restored straight after. accdbDestinationPassword is passed in
            ' here and handed on to JK_Copymaster in the ACCDB branch.
            On Error GoTo L1
            Db = JK_TryOpenAccdbWithKnownPasswords(fileTarget, accdbDestinationPassword, True, 8, 400)
            On Error Resume Next

        Else
            If fso2.FileExists(Mfgfile & ".mdb") Then
                isMfg = False
                fso2.CopyFile(Mfgfile & ".mdb", WArea & "\" & (Year(Today)).ToString.Trim & (Month(Today)).ToString.Trim & (DateAndTime.Day(Today)).ToString.Trim & (Hour(TimeOfDay)).ToString.Trim & (Minute(TimeOfDay)).ToString.Trim & ".Old", True)
                On Error GoTo L1
                ' An .mdb source is opened through the manufacturing engine with D_pwdOD instead
                ' of the known-password helper.
                Db = DAODBEngine_Mfg.Workspaces(0).OpenDatabase(Mfgfile & ".mdb", True, False, ";pwd=" & D_pwdOD)
                On Error Resume Next
            End If
        End If

        System.Windows.Forms.Application.DoEvents()

        On Error GoTo L1
        ' The template copy is also opened under L1, so a password problem with blank.accdb
        ' reaches VerPass before any data is copied.
        Dim dbTmp As DAO.Database = TryOpenAccdb(fileDestination, D_pwd, True, 8, 400)


        On Error Resume Next
        ' Both opens above only test the files. Both handles are closed and blank.accdb is
        ' reopened with False as the third argument. JK_Copymaster then gets the source path
        ' Mfgfile, the destination path tmp and the handle dbTmp.
        If isMfg Then

            SafeCloseDaoDb(Db)
            SafeCloseDaoDb(dbTmp)
            dbTmp = TryOpenAccdb(fileDestination, D_pwd, False, 8, 400)


            ' On failure the live file stays in place, the partly filled blank.accdb is passed to
            ' JK_PreserveFailedCopyDatabase, and the progress bar is closed.
            If Not JK_Copymaster(Mfgfile, tmp, dbTmp, Allowprog, "Prepare Data For Manufacturing", "ACCDB", , True, accdbDestinationPassword) Then
                SafeCloseDaoDb(Db)
                SafeCloseDaoDb(dbTmp)
                If System.IO.File.Exists(fileDestination) Then JK_PreserveFailedCopyDatabase(fileDestination)
                If Allowprog = True Then JK_Modprogress.JK_CloseProgressbar()
                Exit Sub
            End If
        Else

            SafeCloseDaoDb(Db)
            SafeCloseDaoDb(dbTmp)
            dbTmp = TryOpenAccdb(fileDestination, D_pwd, False, 8, 400)

            ' Same as the ACCDB branch except for the "MDB" format and no source password
            ' argument.
            If Not JK_Copymaster(Mfgfile, tmp, dbTmp, Allowprog, "Prepare Data For Manufacturing", "MDB", , True) Then
                SafeCloseDaoDb(Db)
                SafeCloseDaoDb(dbTmp)
                If System.IO.File.Exists(fileDestination) Then JK_PreserveFailedCopyDatabase(fileDestination)
                If Allowprog = True Then JK_Modprogress.JK_CloseProgressbar()
                Exit Sub
            End If
        End If


        ' Handles are closed before the files on disk are moved by the swap.
        SafeCloseDaoDb(Db)
        SafeCloseDaoDb(dbTmp)

        ' The swap puts blank.accdb at FileMfg.accdb and keeps the previous live file under a
        ' unique .bak name. JK_EnsureLiveDatabaseAfterSwap then checks for a live file, and an
        ' IOException is thrown when it reports failure.
        BackupName = JK_GetUniqueBackupPath(Mfgfile, ".bak")
        JK_SwapDatabaseWithBackup(fileDestination, fileTarget, BackupName, 10, 1000)
        If Not JK_EnsureLiveDatabaseAfterSwap(fileTarget, fileDestination, BackupName) _
            Then Throw New IO.IOException("Failed to swap manufacturing database into place.")


        If Allowprog = True Then
            JK_Modprogress.JK_ReSetProgressbar("Prepare Data For Manufacturing", "Completed...")
        End If

        Dim newName As String = String.Empty
        ' An existing startM.accdb is renamed to startM followed by its last-modified date as
        ' ddMMyy, that is two-digit day, month and year. This happens only when the template is
        ' also present.
        If fso2.FileExists(WArea & "\st_pmsM.accdb") = True And fso2.FileExists(WArea & "\startM.accdb") = True Then
            Dim file As IWshRuntimeLibrary.File
            file = fso2.GetFile(WArea & "\startM.accdb")
            Dim d As Date = file.DateLastModified
            file = Nothing

            newName = "startM" & Format(d, "ddMMyy") & ".accdb"
            Rename(WArea & "\startM.accdb", WArea & "\" & newName)
        End If

        fso2 = Nothing


        SafeResetDaoEngine(DAODBEngine_Mfg)
        DAODBEngine_Mfg = New DAO.DBEngine

        If Allowprog = True Then
            JK_Modprogress.JK_CloseProgressbar()
        End If

        ' IsMfgEnable is set only on this completed path; every earlier exit leaves it unchanged.
        IsMfgEnable = True

        isMfg = Nothing
        PassWrdMfg = Nothing

        tmp = Nothing
        i = Nothing
        j = Nothing
        boxCap = Nothing
        Msg = Nothing
        Mfgfile = Nothing
        dbMfg = Nothing

        fileTarget = Nothing

        Tmpdir = Nothing

        fileDestination = Nothing

        BackupName = Nothing
        Exit Sub
' For -2147217843 and 3031, VerPass(0, "ACCDB") is called and Resume re-runs the failing
' statement, so the open is tried again. 3041 calls VerPass but continues after the statement.
' 3704 shows the message and leaves the Select, which ends the sub. Any other error is shown and
' execution carries on with the next statement.
L1:
        Select Case Err.Number
            Case -2147217843
                VerPass(0, "ACCDB")
                Resume
            Case 3031
                VerPass(0, "ACCDB")
                Resume
            Case 3041
                VerPass(0, "ACCDB")
                Resume Next
            Case 3704
                MsgBox(Err.Description)
            Case Else
                MsgBox(Err.Description, vbInformation)
                Resume Next
        End Select


    End Sub

    ''' <summary>
    ''' Makes sure fileTmp.accdb exists. A missing file is created from st_pmstmp.accdb and the
    ''' startup caches are invalidated. An existing file is rebuilt through CopyDBTmpMaster whenever
    ''' allow is nonzero; when allow is 0, it is rebuilt only if FieldMatchLessK returns True for
    ''' the template and fileTmp.
    ''' </summary>
    Public Sub JK_CopyTmpDatabaseMain(Optional ByVal allow As Integer = 0)
        On Error Resume Next
        If JK_BlockDatabaseCopyAtNode("Temporary database refresh", False) Then Exit Sub
        If fileTmp = "" Then
            MsgBox("fileTmpDB IS BLANK", vbInformation)
            Exit Sub
        End If

        Dim FSO As New IWshRuntimeLibrary.FileSystemObject

        If FSO.FileExists(fileTmp & ".accdb") = False Then
            FSO.CopyFile(WArea & "\st_pmstmp.accdb", fileTmp & ".accdb")
            pms.JK_InvalidateStartupDatabaseCaches(fileTmp & ".accdb")
            FSO = Nothing
            Exit Sub
        Else
            FSO = Nothing
            If allow = 0 Then
                Dim iHasData As Boolean
                iHasData = FieldMatchLessK(WArea & "\st_pmstmp", fileTmp)
                If iHasData = True Then
                    CopyDBTmpMaster()
                    pms.JK_InvalidateStartupDatabaseCaches(fileTmp & ".accdb")
                End If
            Else
                CopyDBTmpMaster()
                pms.JK_InvalidateStartupDatabaseCaches(fileTmp & ".accdb")
            End If
        End If


    End Sub

    ''' <summary>
    ''' Rebuilds fileTmp.accdb from st_pmstmp.accdb in the same copy-then-swap way as the
    ''' manufacturing refresh, but without a progress bar. A missing file is simply created from the
    ''' template.
    ''' </summary>
    Public Sub CopyDBTmpMaster()
        On Error Resume Next
        If JK_BlockDatabaseCopyAtNode("Temporary database refresh", True) Then Exit Sub
        If fileTmp = "" Then
            MsgBox("fileTmpDB IS BLANK", vbInformation)
            Exit Sub
        End If

        Dim FSO As New IWshRuntimeLibrary.FileSystemObject

        If FSO.FileExists(fileTmp & ".accdb") = False Then
            FSO.CopyFile(WArea & "\st_pmstmp.accdb", fileTmp & ".accdb")
            FSO = Nothing
            Exit Sub
        Else
            FSO = Nothing
        End If
        Dim Db, dbTarget As DAO.Database


        Dim ADOStringCnnTmpMasterON As String = String.Empty

        Dim cFileName As String = String.Empty

        Dim isMasterON As Boolean = False

        Dim PassWrdTmp As String = String.Empty

        Dim ADOStrcnnTemp As String = String.Empty
        Dim tmp As String = String.Empty
        Dim i, j As Integer
        Dim boxCap As String = String.Empty
        Dim Msg As MsgBoxResult
        Dim fileTmpDB As String = String.Empty


        Dim BackupName As String = String.Empty

        On Error GoTo L1

        Dim fileTarget As String = fileTmp
        ' Open handles on the target and on blanktmp.accdb are released, and the default engine is
        ' replaced, before either file is overwritten or moved.
        JK_ReleaseDatabaseFileHandles({fileTarget & ".accdb", WArea & "\blanktmp.accdb"})

        ResetDefaultDaoEngine()

        DAODBEngine_definst = New DAO.DBEngine


        FileCopy(WArea & "\st_pmstmp.accdb", WArea & "\blanktmp.accdb")
        Dim fileDestination As String = WArea & "\blanktmp"


        ' Same unpadded minute stamp as the manufacturing backup; a copy in the same minute
        ' overwrites it.
        Dim BackupFile As String = WArea & "\" & (Year(Today)).ToString.Trim & (Month(Today)).ToString.Trim & (DateAndTime.Day(Today)).ToString.Trim & (Hour(TimeOfDay)).ToString.Trim & (Minute(TimeOfDay)).ToString.Trim & ".Old"
        FileCopy(fileTarget & ".accdb", BackupFile)
        On Error GoTo L1
        dbTarget = TryOpenAccdb(fileDestination & ".accdb", D_pwd, False, 8, 400)

        On Error Resume Next
        ' JK_Copymaster gets the live path as source and blanktmp as destination, with empty
        ' password arguments. On failure the partial blanktmp.accdb is preserved and the live
        ' temporary database is left as it was.
        If Not JK_Copymaster(fileTarget, fileDestination, dbTarget, False, "Copy Tmp Data", "ACCDB", "", True, "") Then
            SafeCloseDaoDb(Db)
            SafeCloseDaoDb(dbTarget)
            If System.IO.File.Exists(fileDestination & ".accdb") Then JK_PreserveFailedCopyDatabase(fileDestination & ".accdb")
            Exit Sub
        End If

        SafeCloseDaoDb(Db)
        SafeCloseDaoDb(dbTarget)

        BackupName = JK_GetUniqueBackupPath(fileTarget, ".bak")
        JK_SwapDatabaseWithBackup(fileDestination & ".accdb", fileTarget & ".accdb", BackupName, 10, 1000)
        ' Here a failed swap is reported through Err.Raise with number 75 rather than a thrown
        ' IOException.
        If Not JK_EnsureLiveDatabaseAfterSwap(fileTarget & ".accdb", fileDestination & ".accdb", BackupName) _
            Then Err.Raise(75, , "Failed to swap TMP database into place.")


        Exit Sub
' The first two codes call VerPass and retry the statement. 3704 shows the message and calls
' Dbopen. Any other error is passed over silently and execution continues.
L1:
        Select Case Err.Number
            Case -2147217843
                VerPass(0, "ACCDB")
                Resume
            Case 3031
                VerPass(0, "ACCDB")
                Resume
            Case 3704
                MsgBox(Err.Description)
                Call Dbopen()
            Case Else
                Resume Next
        End Select

    End Sub

    ''' <summary>
    ''' Moves e-invoice data out of the main database's sale and credit tables and drops
    ''' party.Remarks. The connection first uses the runtime password derived from D_pwd and, if
    ''' Open throws, retries with the one derived from D_pwdODAccdb.
    ''' </summary>
    Public Function fnRemoveUnusedColumn()
        Dim oleconn As OleDb.OleDbConnection = New OleDb.OleDbConnection()
        oleconn.ConnectionString = JK_BuildAccdbConnectionString(fileName & ".accdb", JK_GetRuntimeAccdbPassword(fileName & ".accdb", D_pwd))
        Try
            oleconn.Open()
        Catch ex As Exception
            oleconn.ConnectionString = JK_BuildAccdbConnectionString(fileName & ".accdb", JK_GetRuntimeAccdbPassword(fileName & ".accdb", D_pwdODAccdb))
            oleconn.Open()
        End Try

        Dim strTable As New DataTable
        Dim strCommand As OleDb.OleDbCommand
        Dim myDataAdapterTbl As New OleDb.OleDbDataAdapter

        ' The whole sale table is loaded only to test for the QrCode column. That column gates the
        ' migration, and the migration drops it, so later calls skip the block.
        strTable = pmsFillDataTable("Select * from sale", oleconn.ConnectionString)

        Try
            If strTable.Columns.Contains("QrCode") Then

                strCommand = New OleDb.OleDbCommand("select qrcode from  sale", oleconn)
                Dim result As Object = strCommand.ExecuteScalar()

                ' Each statement has its own empty Catch, so one failure, such as a table that
                ' already exists, does not stop the next steps. For each table the rows are
                ' inserted into the new table before QrCode is dropped from the source.
                strCommand = New OleDb.OleDbCommand(" CREATE TABLE [saleEinvoice] ( invno text null, IRN Text null, AckNo Text null,AckDt Text null,QrCode LongBinary)", oleconn)
                Try
                    strCommand.ExecuteNonQuery()
                Catch ex As Exception

                End Try


                strCommand = New OleDb.OleDbCommand(" insert into [saleEinvoice]  select invno,IRN,AckNo,AckDt,QrCode from sale ", oleconn)
                Try
                    strCommand.ExecuteNonQuery()
                Catch ex As Exception

                End Try


                strCommand = New OleDb.OleDbCommand(" Alter TABLE [sale] drop column QrCode ", oleconn)
                Try
                    strCommand.ExecuteNonQuery()
                Catch ex As Exception

                End Try


                strCommand = New OleDb.OleDbCommand(" CREATE TABLE [CreditEinvoice] ( creditno text null, IRN Text null, AckNo Text null,AckDt Text null,QrCode LongBinary)", oleconn)
                Try
                    strCommand.ExecuteNonQuery()
                Catch ex As Exception

                End Try

                strCommand = New OleDb.OleDbCommand(" insert into CreditEinvoice  select creditno,IRN,AckNo,AckDt,QrCode from credit", oleconn)
                Try
                    strCommand.ExecuteNonQuery()
                Catch ex As Exception

                End Try

                strCommand = New OleDb.OleDbCommand(" Alter TABLE [credit] drop column qrCode ", oleconn)
                Try
                    strCommand.ExecuteNonQuery()
                Catch ex As Exception

                End Try


                ' DebitEinvoice is not created here. Only creditno and QrCode are copied from
                ' debit, and debit keeps its QrCode column.
                strCommand = New OleDb.OleDbCommand(" insert into DebitEinvoice (creditno,QrCode) select creditno,QrCode from debit", oleconn)
                Try
                    strCommand.ExecuteNonQuery()
                Catch ex As Exception

                End Try
            End If

        Catch ex As Exception

        End Try

        ' party.Remarks is dropped when present, in its own Try, so this runs whether or not the
        ' migration above did anything.
        Try
            strTable = New DataTable
            myDataAdapterTbl = New OleDb.OleDbDataAdapter("Select * from party", oleconn)
            myDataAdapterTbl.Fill(strTable)
            If strTable.Columns.Contains("Remarks") Then
                strCommand = New OleDb.OleDbCommand(" Alter TABLE party drop column remarks ", oleconn)
                strCommand.ExecuteNonQuery()
            End If
        Catch ex As Exception

        End Try
        myDataAdapterTbl.Dispose()
        strTable = Nothing
        oleconn.Close() : oleconn.Dispose()
    End Function

    ''' <summary>
    ''' Moves a database from an older password to pms.D_pwd. If the file already opens shared with
    ''' D_pwd, nothing changes. An error whose message lacks "Not a valid password" is reported and
    ''' ends the sub.
    ''' </summary>
    Public Sub UpdateOldPassword(ByVal DatabaseFullName As String)
        Dim Db As DAO.Database = Nothing
        Dim backupDir As String = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(DatabaseFullName), "UpdateBackup")
        Dim backupFile As String = System.IO.Path.Combine(backupDir, "Oldname_" & DateTime.Now.ToString("yyyyMMdd_HHmmss") & ".accdb")

        Dim passwordsToTry As String() = {pms.D_pwd, pms.D_pwdNW, pms.D_pwdODAccdb, pms.D_pwdOD}

        If Not System.IO.Directory.Exists(backupDir) Then System.IO.Directory.CreateDirectory(backupDir)

        Try
            Db = DAODBEngine_definst.Workspaces(0).OpenDatabase(DatabaseFullName, False, False, ";pwd=" & pms.D_pwd)
            Db.Close() : Db = Nothing

            Exit Sub
        Catch ex As Exception
            If Not ex.Message.Contains("Not a valid password") Then
                MsgBox("Error opening database: " & ex.Message, vbCritical)
                Exit Sub
            End If
        End Try

        ' Each non-empty candidate gets up to three exclusive opens. Lock-related messages wait
        ' one second and retry, with a warning on the third try. A wrong password, or any other
        ' error after its message, moves on to the next candidate.
        For Each pwd As String In passwordsToTry
            If String.IsNullOrEmpty(pwd) Then Continue For

            For attempt As Integer = 1 To 3
                Try
                    Db = DAODBEngine_definst.Workspaces(0).OpenDatabase(DatabaseFullName, True, False, ";pwd=" & pwd)

                    Try
                        ' The file is copied into UpdateBackup before NewPassword runs; if that
                        ' copy fails, the password is left as it was.
                        System.IO.File.Copy(DatabaseFullName, backupFile, True)
                    Catch ex As Exception
                        If Db IsNot Nothing Then
                            Db.Close()
                            Db = Nothing
                        End If

                        MsgBox("Backup failed. Password not updated. Error: " & ex.Message, vbCritical)
                        Exit Sub

                    End Try

                    ' The password that just opened the file is passed as the old one.
                    Db.NewPassword(pwd, pms.D_pwd)
                    Db.Close() : Db = Nothing
                    MsgBox("Database password updated successfully.", vbInformation)

                    Exit Sub
                Catch ex As Exception
                    Dim msg = ex.Message.ToLowerInvariant()

                    If msg.Contains("already in use") OrElse msg.Contains("could not use") OrElse msg.Contains("exclusive") OrElse msg.Contains("sharing") Then
                        System.Threading.Thread.Sleep(1000)

                        If attempt = 3 Then
                            MsgBox("Cannot obtain exclusive access. Close all instances using this database (including Access) and try again.", vbExclamation)
                        End If
                    ElseIf Not msg.Contains("not a valid password") Then
                        MsgBox("Unexpected error while updating: " & ex.Message, vbExclamation)

                        Exit For
                    Else
                        Exit For
                    End If
                Finally
                    ' Finally also runs on the Exit Sub paths, where Db is already Nothing, so it
                    ' closes only a handle left by a failed attempt.
                    If Db IsNot Nothing Then
                        Db.Close() : Db = Nothing
                    End If
                End Try
            Next
        Next

        ' Reached once every candidate has been tried without a successful change.
        MsgBox("All password attempts failed or database is in use. Password not updated.", vbCritical)
    End Sub

    ''' <summary>
    ''' Closes a DAO database, then releases its COM wrapper with FinalReleaseComObject. Errors from
    ''' either step are ignored, so the release still happens when Close fails. The caller's
    ''' variable is set to Nothing through ByRef, so a repeated call returns at the first check.
    ''' </summary>
    Public Sub SafeCloseDaoDb(ByRef db As DAO.Database)
        If db Is Nothing Then Return

        Try
            Try
                db.Close()
            Catch
            End Try
        Finally
            Try
                System.Runtime.InteropServices.Marshal.FinalReleaseComObject(db)
            Catch
            End Try
            db = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Same close-then-release pattern as SafeCloseDaoDb, applied to a DAO recordset.
    ''' </summary>
    Public Sub SafeCloseDaoRs(ByRef rs As DAO.Recordset)
        If rs Is Nothing Then Return

        Try
            Try
                rs.Close()
            Catch
            End Try
        Finally
            Try
                System.Runtime.InteropServices.Marshal.FinalReleaseComObject(rs)
            Catch
            End Try
            rs = Nothing
        End Try
    End Sub
End Module
